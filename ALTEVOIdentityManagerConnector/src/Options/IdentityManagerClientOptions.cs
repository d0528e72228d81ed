/*
 * Holds the connector's client options and adds a health-check mode, so these options can
 * configure an ApiConnectorHealthCheck.
 */
using ALTEVO.Core.ApiConnector.HealthChecks;
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.HealthChecks;

namespace ALTEVO.IdentityManager.Connector.Options
{
    public class IdentityManagerClientOptions
        : ApiClientOptions<IdentityManagerClient>,
          IPlatformHealthCheckableOptions<ApiConnectorHealthCheck<IdentityManagerClientOptions>>
    {
        /// <summary>
        /// Each read builds a new instance, so changing one never affects the next.
        /// </summary>
        public static IdentityManagerClientOptions Default => new IdentityManagerClientOptions();

        public HealthCheckMode HealthCheckMode { get; set; } = default;
    }
}
