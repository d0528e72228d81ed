/*
 * Enumerates API endpoint kinds; RestAPI, valued 1, is its only member.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public enum ApiEndpointType
    {
        RestAPI = 1
    }
}
