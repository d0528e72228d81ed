/*
 * Holds the IdentityProviderClient connection settings through ApiClientOptions and adds a
 * health-check mode, which starts as HealthCheckMode.Default. The Default property builds a new
 * instance on every access.
 */
namespace ALTEVO.IdentityProvider.Connector.Options;

using ALTEVO.Core.ApiConnector.HealthChecks;
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.HealthChecks;

public class IdentityProviderClientOptions : ApiClientOptions<IdentityProviderClient>,
    IPlatformHealthCheckableOptions<ApiConnectorHealthCheck<IdentityProviderClientOptions>>
{
    public static IdentityProviderClientOptions Default => new();

    public HealthCheckMode HealthCheckMode { get; set; } = HealthCheckMode.Default;
}
