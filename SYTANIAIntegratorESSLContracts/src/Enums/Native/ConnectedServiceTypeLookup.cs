/*
 * Fixed string codes for connected service types; the class is static, so callers only read these
 * constants.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
    public static class ConnectedServiceTypeLookup
    {

        #region constants

        public const string SYNCHRONOUS_CODE = "SYN";
        public const string ASYNCHRONOUS_CODE = "ASYN";
        public const string SINGLE_CODE = "SINGLE";

        #endregion

    }
}
