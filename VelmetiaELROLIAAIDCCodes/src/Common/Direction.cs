/*
 * Internal direction values, with None as zero ahead of Horizontal and Vertical.
 */
namespace Velmetia.ELROLIA.AIDCCodes.Common
{
	internal enum Direction
	{
		None,
		Horizontal,
		Vertical
	}
}
