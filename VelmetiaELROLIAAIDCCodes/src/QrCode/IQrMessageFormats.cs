/*
 * Message formats expose their content through one read-only QrContent string.
 */
namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	public interface IQrMessageFormats
	{
		string QrContent { get; }
	}
}
