/*
 * String codes for the types a connected application can have, kept as constants.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
    public static class ConnectedApplicationTypeLookup
    {
        public const string ESSL_CODE = "ESSL";
        public const string IS_CODE = "IS";
        public const string INT_CODE = "INT";
    }
}
