/*
 * String codes for integration results, six in all; each value equals its constant name minus the
 * _CODE suffix, and OK_CODE is the only success code.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class IntegrationResultLookup
	{

		#region constants

		public const string OK_CODE = "OK";
		public const string CUSTOM_ERROR_CODE = "CUSTOM_ERROR";
		public const string EXCEPTION_CODE = "EXCEPTION";
		public const string VALIDATION_ERROR_CODE = "VALIDATION_ERROR";
		public const string INTERRUPTED_CODE = "INTERRUPTED";
		public const string TIMED_OUT_CODE = "TIMED_OUT";

		#endregion

	}
}
