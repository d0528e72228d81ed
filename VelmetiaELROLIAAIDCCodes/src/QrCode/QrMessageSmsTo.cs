namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Informace o SMS, kterou je nutné vytvořit
    /// </summary>
    public class QrMessageSmsTo : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// Telefonní číslo (pouze cifry, ev. mezinárodní předvolba).
        /// </summary>
        public string SmsNumber { get; set; }
        /// <summary>
        /// Text SMS
        /// </summary>
        public string SmsContent { get; set; }


        public override string QrContent
        {
            get
            {
                string result = "smsto";
                // A colon separates the number from the text, so colons are removed from both.
                // Number "777 123" and text "Hi" give "smsto:777 123:Hi".
                if (!string.IsNullOrEmpty(this.SmsNumber)) result += ":" + RemoveChars(this.SmsNumber, ":");
                if (!string.IsNullOrEmpty(this.SmsContent)) result += ":" + RemoveChars(this.SmsContent, ":");
                return result;
            }
        }
    }
}
