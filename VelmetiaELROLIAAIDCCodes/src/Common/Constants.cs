namespace Velmetia.ELROLIA.AIDCCodes.Common
{
    /// <summary>
    /// Descriptively define the two major barcode types
    /// </summary>
    public class Constants
    {
        /// <summary>
        /// The text for dumping a QR code 
        /// </summary>
        public const string QR_CODE = "QRcode";
        /// <summary>
        /// The text for dumping a barcode
        /// </summary>
        public const string BAR_CODE = "Barcode";
    }
}
