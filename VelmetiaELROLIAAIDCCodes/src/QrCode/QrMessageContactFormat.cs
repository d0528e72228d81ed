/*
 * Contact formats: None, one VCard variant and two Mecard variants.
 */
namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	public enum QrMessageContactFormat
	{
		None,
		VCard2,
		Mecard1,
		Mecard2
	}
}
