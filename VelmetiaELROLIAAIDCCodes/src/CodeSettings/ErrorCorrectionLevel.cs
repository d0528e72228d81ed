/*
 * Four error correction levels, declared from Low to High and valued 0 to 3.
 */
namespace Velmetia.ELROLIA.AIDCCodes.CodeSettings
{
	public enum ErrorCorrectionLevel
	{
		Low,
		Medium,
		Quartile,
		High
	}
}
