using System.Net;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;
using Pathoschild.Http.Client;

namespace ALTEVO.Core.ApiConnector.Extensions;

public static class ApiConnectorExtensions
{
    /// <summary>
    /// Sends the request again, up to 3 times after 0.5, 1 and 1.5 s, when it failed without an
    /// answer or the service answered 408, 429, 502, 503 or 504.
    /// </summary>
    public static IRequest AddDefaultRetryPolicy(this IRequest request)
        => request.WithRetryConfig(new RetryConfig(
            maxRetries: 3,
            shouldRetry: response => response == null
                || response.StatusCode is HttpStatusCode.RequestTimeout or HttpStatusCode.TooManyRequests
                    or HttpStatusCode.BadGateway or HttpStatusCode.ServiceUnavailable or HttpStatusCode.GatewayTimeout,
            getDelay: (attempt, _) => TimeSpan.FromMilliseconds(500 * attempt)));

    /// <summary>
    /// Registers IApiClientHelper.
    /// </summary>
    public static IServiceCollection AddApiClientHelper(this IServiceCollection services)
    {
        services.TryAddSingleton<IApiClientHelper, ApiClientHelperService>();
        return services;
    }
}
