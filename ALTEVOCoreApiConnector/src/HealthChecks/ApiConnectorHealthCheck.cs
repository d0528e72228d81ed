/*
 * Builds the readiness answer for one connector. PlatformHealthCheck calls this probe only in
 * Default mode and logs any result that is not Healthy, so this class only turns the service's
 * answer into a HealthCheckResult.
 */
using ALTEVO.Core.ApiConnector.Options;
using ALTEVO.Core.HealthChecks;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;

namespace ALTEVO.Core.ApiConnector.HealthChecks;

/// <summary>
/// Asks the connector's service for its readiness (GET {BaseUrl}/health/readiness): a success
/// status is Healthy, any other answer or none is Unhealthy.
/// </summary>
public class ApiConnectorHealthCheck<TOptions> : PlatformHealthCheck<TOptions>
    where TOptions : class, IApiClientOptions, IPlatformHealthCheckOptions
{
    public ApiConnectorHealthCheck(IOptions<TOptions> options, ILogger<ApiConnectorHealthCheck<TOptions>> logger)
        : base(options.Value, logger)
    {
    }

    protected override async Task<HealthCheckResult> PlatformHealthCheckAsync(HealthCheckContext context, CancellationToken cancellationToken)
    {
        // A null or empty BaseUrl gives Unhealthy and sends no request.
        if (string.IsNullOrEmpty(Options.BaseUrl))
            return HealthCheckResult.Unhealthy("Missing parameter 'BaseUrl' in the configuration.");

        var baseUrl = Options.BaseUrl.EndsWith('/') ? Options.BaseUrl : Options.BaseUrl + "/";
        // Each check makes its own HttpClient and disposes it when the check ends.
        using var client = new HttpClient();
        try
        {
            using var response = await client.GetAsync(new Uri(new Uri(baseUrl), "health/readiness"), cancellationToken);
            return response.IsSuccessStatusCode
                ? HealthCheckResult.Healthy()
                : HealthCheckResult.Unhealthy($"{baseUrl} answered {(int)response.StatusCode} {response.StatusCode}.");
        }
        catch (HttpRequestException ex)
        {
            // Only failed sends are caught here. Cancellation, or a BaseUrl that is not an
            // absolute URI, passes on to the caller.
            return HealthCheckResult.Unhealthy($"{baseUrl} did not answer.", ex);
        }
    }
}
