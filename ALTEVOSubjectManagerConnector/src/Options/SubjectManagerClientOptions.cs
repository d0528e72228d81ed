/*
 * Holds the settings for SubjectManagerClient, extending the shared API client options and
 * declaring support for a platform health check through ApiConnectorHealthCheck.
 */
using ALTEVO.Core.ApiConnector.HealthChecks;
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.HealthChecks;

namespace ALTEVO.SubjectManager.Connector.Options
{
    public class SubjectManagerClientOptions : ApiClientOptions<SubjectManagerClient>,
        IPlatformHealthCheckableOptions<ApiConnectorHealthCheck<SubjectManagerClientOptions>>
    {
        public const string DefaultSectionName = "SubjectManagerClientOptions";

        /// <summary>
        /// Returns a new instance each time, so callers can mutate it safely.
        /// </summary>
        public static SubjectManagerClientOptions Default => new SubjectManagerClientOptions();

        public HealthCheckMode HealthCheckMode { get; set; } = default;
    }
}
