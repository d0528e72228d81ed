/*
 * Notification types: None as the zero default, then Phone and Email.
 */
namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
	public enum QrMessageSpdNotificationType
	{
		None,
		Phone,
		Email
	}
}
