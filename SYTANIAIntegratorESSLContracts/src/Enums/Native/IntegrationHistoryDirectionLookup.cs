/*
 * String codes for integration history direction; two name request or response, and two name full
 * or part.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class IntegrationHistoryDirectionLookup
	{

		#region constants

		public const string REQUEST_CODE = "REQUEST";
		public const string RESPONSE_CODE = "RESPONSE";
		public const string FULL_CODE = "FULL";
		public const string PART_CODE = "PART";

		#endregion

	}
}
