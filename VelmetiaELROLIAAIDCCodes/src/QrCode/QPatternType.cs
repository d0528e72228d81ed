/*
 * Internal pattern kinds: None is zero, followed by four named pattern types.
 */
namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	internal enum QPatternType
	{
		None,
		PositionDetection,
		HorizontalSeparation,
		VerticalSeparation,
		PositionAdjustment
	}
}
