/*
 * String codes for data buffer types, eight in all; each value equals its constant name without
 * the _CODE suffix, so a rename should keep that pattern.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
	public static class DataBufferTypeLookup
	{

		#region constants

		public const string BATCH_CODE = "BATCH";
		public const string DOCUMENT_CODE = "DOCUMENT";
		public const string BINDER_CODE = "BINDER";
		public const string SUBJECT_CODE = "SUBJECT";
		public const string DISPATCH_CODE = "DISPATCH";
		public const string USER_CODE = "USER";
		public const string LOOKUP_CODE = "LOOKUP";
		public const string EVENT_CODE = "EVENT";

		#endregion

	}
}
