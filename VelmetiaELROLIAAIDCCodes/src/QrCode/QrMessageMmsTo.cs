namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Informace o MMS, kterou je nutné vytvořit
    /// </summary>
    public class QrMessageMmsTo : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// Telefonní číslo (pouze cifry, ev. mezinárodní předvolba).
        /// </summary>
        public string MmsNumber { get; set; }
        /// <summary>
        /// Text MMS
        /// </summary>
        public string MmsContent { get; set; }


        public override string QrContent
        {
            get
            {
                string result = "mms";
                // A colon separates the number from the text, so colons are removed from both.
                // Number "777123" and text "Hi" give "mms:777123:Hi".
                if (!string.IsNullOrEmpty(this.MmsNumber)) result += ":" + RemoveChars(this.MmsNumber, ":");
                if (!string.IsNullOrEmpty(this.MmsContent)) result += ":" + RemoveChars(this.MmsContent, ":");
                return result;
            }
        }
    }
}
