namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Informace o eMailu, který je nutné vytvořit
    /// </summary>
    public class QrMessageMailTo : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// Adresa příjemce
        /// </summary>
        public string MailAdress { get; set; }
        /// <summary>
        /// Předmět eMailu
        /// </summary>
        public string MailSubject { get; set; }
        /// <summary>
        /// Text eMailu
        /// </summary>
        public string MailContent { get; set; }


        public override string QrContent
        {
            get
            {
                // Empty fields are omitted, so with all fields empty the result is just "MATMSG:".
                string result = "MATMSG:";
                // Colons and semicolons delimit MATMSG fields, so they are removed from the
                // address and subject. The body is kept as typed and closes with ";;".
                if (!string.IsNullOrEmpty(this.MailAdress)) result += "TO:" + RemoveChars(this.MailAdress, ":;") + ";";
                if (!string.IsNullOrEmpty(this.MailSubject)) result += "SUB:" + RemoveChars(this.MailSubject, ":;") + ";";
                if (!string.IsNullOrEmpty(this.MailContent)) result += "BODY:" + this.MailContent + ";;";
                return result;
            }
        }
    }
}
