/*
 * Gives the identity provider connector its own token provider type. It adds no behaviour and
 * passes the SSO options and tenant context straight to ClientTokenProvider.
 */
namespace ALTEVO.IdentityProvider.Connector;

using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy;
using Microsoft.Extensions.Options;

public class IdentityProviderClientTokenProvider : ClientTokenProvider
{
    public IdentityProviderClientTokenProvider(IOptions<SsoAuthOptions> options, ITenantContext tenantContext)
        : base(options, tenantContext)
    {
    }
}
