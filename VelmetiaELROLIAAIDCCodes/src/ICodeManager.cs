/*
 * Dual COM interface under a fixed GUID, whose two EncodeToFile overloads take either a width and
 * height or a module size and each return a string.
 */
using System;
using System.Runtime.InteropServices;

namespace Velmetia.ELROLIA.AIDCCodes
{
	[ComVisible(true)]
	[Guid("ED959445-B7E0-4B7A-8034-E37E24F1364E")]
	[InterfaceType(ComInterfaceType.InterfaceIsDual)]
	public interface ICodeManager
	{
		string EncodeToFile(string content, string codeName, int width, int height, string targetFile);

		string EncodeToFile(string content, string codeName, int moduleSize, string targetFile);
	}
}
