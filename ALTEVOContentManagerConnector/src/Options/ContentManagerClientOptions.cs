/*
 * Content manager client options: the base API client options plus a health-check mode that
 * defaults to None.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.HealthChecks;
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.HealthChecks;

namespace ALTEVO.ContentManager.Connector.Options;

public class ContentManagerClientOptions : ApiClientOptions<IApiClient>, IPlatformHealthCheckableOptions<ApiConnectorHealthCheck<ContentManagerClientOptions>>
{
    /// <summary>
    /// Each read builds a new instance, so configuring one does not change later defaults.
    /// </summary>
    public static new ContentManagerClientOptions Default
    {
        get => new ContentManagerClientOptions();
    }

    /// <inheritdoc />
    public HealthCheckMode HealthCheckMode { get; set; } = HealthCheckMode.None;
}
