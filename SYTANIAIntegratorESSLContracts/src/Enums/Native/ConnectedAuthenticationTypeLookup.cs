/*
 * String codes for how a connected application authenticates: by credentials, by a certificate or
 * by an OAuth2 token.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Enums.Native
{
    public static class ConnectedAuthenticationTypeLookup
    {
        public const string CREDENTIALS_CODE = "CREDENTIALS";
        public const string CERTIFICATE_CODE = "CERTIFICATE";
        public const string OAUTH2_TOKEN_CODE = "OAUTH2_TOKEN";
    }
}
