namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Zpráva obsahující telefonní číslo
    /// </summary>
    public class QrMessagePhoneNumber : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// Telefonní číslo primární, obsahuje jen číslice (ostatní znaky jsou ignorovány).
        /// </summary>
        public string PhoneNumber { get; set; }

        public override string QrContent
        {
            get
            {
                string result = "tel";
                // Only digits survive, so "+420 777 123" becomes "tel:420777123". With no number
                // the result is just "tel".
                if (!string.IsNullOrEmpty(this.PhoneNumber)) result += ":" + KeepOnlyChars(this.PhoneNumber, "0123456789");
                return result;
            }
        }
    }
}
