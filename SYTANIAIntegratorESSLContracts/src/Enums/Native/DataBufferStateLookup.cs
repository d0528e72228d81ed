/*
 * String codes for the states a data buffer can be in; this class sets no order or transitions
 * among them.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class DataBufferStateLookup
	{

		#region constants

		public const string CREATED_CODE = "CREATED";
		public const string IN_PROGRESS_CODE = "IN_PROGRESS";
		public const string ERROR_CODE = "ERROR";
		public const string CLOSED_CODE = "CLOSED";
		public const string ARCHIVED_CODE = "ARCHIVED";

		#endregion

	}
}
