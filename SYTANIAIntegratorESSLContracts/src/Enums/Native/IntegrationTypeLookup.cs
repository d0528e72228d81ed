/*
 * String codes for integration types, covering REST and SOAP APIs, a virtual model, a publisher
 * and a consumer.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class IntegrationTypeLookup
	{

		#region constants

		public const string REST_API_CODE = "REST_API";
		public const string VIRTUAL_MODEL_CODE = "VIRTUAL_MODEL";
		public const string PUBLISHER_CODE = "PUBLISHER";
		public const string CONSUMER_CODE = "CONSUMER";
		public const string SOAP_API_CODE = "SOAP_API";

		#endregion

	}
}
