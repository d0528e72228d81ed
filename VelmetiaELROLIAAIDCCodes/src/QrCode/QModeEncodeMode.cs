/*
 * Four internal encode modes: None is zero, then SubSet, BasicAscii and Extended.
 */
namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	internal enum QModeEncodeMode
	{
		None,
		SubSet,
		BasicAscii,
		Extended
	}
}
