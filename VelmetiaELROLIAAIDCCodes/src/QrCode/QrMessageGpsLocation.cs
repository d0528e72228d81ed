namespace Velmetia.ELROLIA.AIDCCodes.QrCode
{
    /// <summary>
    /// Informace o Gps souřadnicích
    /// </summary>
    public class QrMessageGpsLocation : QrMessage, IQrMessageFormats
    {
        /// <summary>
        /// Zeměpisná šířka.
        /// Musí být zadáno v rozmezí -90 až +90.
        /// </summary>
        public decimal GpsLatitude { get; set; }
        /// <summary>
        /// Zeměpisná délka.
        /// Musí být zadáno v rozmezí -180 až +180.
        /// </summary>
        public decimal GpsLongitude { get; set; }
        /// <summary>
        /// Nadmořská výška.
        /// </summary>
        public decimal GpsAltitude { get; set; }

        public override string QrContent
        {
            get
            {
                // Output is "geo:latitude,longitude,altitude" with dot decimals in any culture, and
                // the altitude is rounded to a whole number. The documented ranges are not checked
                // here.
                string result = "geo:" + NumToString(this.GpsLatitude, 5) + "," + NumToString(this.GpsLongitude, 5) + "," + NumToString(this.GpsAltitude, 0);
                return result;
            }
        }
    }
}
