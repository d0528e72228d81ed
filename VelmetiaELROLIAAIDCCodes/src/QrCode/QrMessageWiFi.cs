namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Informace o WiFi přístupu, do kterého se má zařízení připojit
    /// </summary>
    public class QrMessageWiFi : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// WiFi název sítě
        /// </summary>
        public string WiFiSSID { get; set; }
        /// <summary>
        /// WiFi druh šifrování
        /// </summary>
        public string WiFiEncryption { get; set; }
        /// <summary>
        /// WiFi heslo
        /// </summary>
        public string WiFiPassword { get; set; }


        public override string QrContent
        {
            get
            {
                // Empty fields are omitted, so with all fields empty the result is just "WIFI:".
                string result = "WIFI:";
                // Colons and semicolons end WIFI fields, so they are removed from SSID and type.
                // The password is kept as typed and the block closes with ";;".
                if (!string.IsNullOrEmpty(this.WiFiSSID)) result += "S:" + RemoveChars(this.WiFiSSID, ":;") + ";";
                if (!string.IsNullOrEmpty(this.WiFiEncryption)) result += "T:" + RemoveChars(this.WiFiEncryption, ":;") + ";";
                if (!string.IsNullOrEmpty(this.WiFiPassword)) result += "P:" + this.WiFiPassword + ";;";
                return result;
            }
        }
    }
}
