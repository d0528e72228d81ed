/*
 * String codes for a data buffer's data format; as const fields, their values are compiled into
 * every assembly that uses them.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class DataBufferDataFormatLookup
	{

		#region constants

		public const string JSON_CODE = "JSON";
		public const string XML_CODE = "XML";
		public const string PLAIN_CODE = "PLAIN";
		public const string CSV_CODE = "CSV";
		public const string BASE_CODE = "BASE";
		public const string UNKNOWN_CODE = "UNKNOWN";

		#endregion

	}
}
