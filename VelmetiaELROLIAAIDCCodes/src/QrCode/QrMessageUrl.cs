namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Zpráva pro její zobrazení na QR
    /// </summary>
    public class QrMessageUrl : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// Adresa URL (celá včetně http://)
        /// </summary>
        public string UrlAdress { get; set; }

        public override string QrContent
        {
            get
            {
                string result = "";
                // The address is written as is, so it must carry its own scheme. A null or empty
                // address gives an empty string.
                if (!string.IsNullOrEmpty(this.UrlAdress)) result += this.UrlAdress;
                return result;
            }
        }
    }
}
