/*
 * String codes for the source of an integration history entry, with the same values as
 * DataBufferSourceLookup.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class IntegrationHistorySourceLookup
	{

		#region constants

		public const string INT_CODE = "INT";
		public const string DMS_CODE = "DMS";
		public const string FX_CODE = "FX";
		public const string ESSL_CODE = "ESSL";

		#endregion

	}
}
