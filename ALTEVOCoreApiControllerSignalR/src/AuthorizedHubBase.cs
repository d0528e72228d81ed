/*
 * Base hub that refuses callers not authenticated by either listed scheme.
 */
using Microsoft.AspNetCore.Authorization;
using Microsoft.AspNetCore.SignalR;

namespace ALTEVO.Core.ApiController.SignalR
{
    [Authorize(AuthenticationSchemes = "BearerIdentityServerAuthenticationJwt,Bearer")]
    public class AuthorizedHubBase : Hub
    {
    }
}
