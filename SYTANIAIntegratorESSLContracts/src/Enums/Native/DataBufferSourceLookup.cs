/*
 * String codes for a data buffer's source; IntegrationHistorySourceLookup holds the same four
 * values.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class DataBufferSourceLookup
	{

		#region constants

		public const string INT_CODE = "INT";
		public const string DMS_CODE = "DMS";
		public const string FX_CODE = "FX";
		public const string ESSL_CODE = "ESSL";

		#endregion

	}
}
