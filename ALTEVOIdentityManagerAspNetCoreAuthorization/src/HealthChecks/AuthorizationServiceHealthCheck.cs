/*
 * Probes the authorization service over HTTP to report its health. The constructor copies the base
 * URL from the bound options and passes the health check mode to the PlatformHealthCheck base.
 * PlatformHealthCheckAsync builds a client and calls the readiness endpoint under that URL. It
 * falls back to the liveness endpoint only when readiness answers 404.
 */
using ALTEVO.Core.HealthChecks;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using System;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization.HealthChecks
{
    public class AuthorizationServiceHealthCheck : PlatformHealthCheck
    {
        private readonly string baseUrl;

        public AuthorizationServiceHealthCheck(IOptions<AuthorizationServiceOptions> options, ILogger<AuthorizationServiceHealthCheck> logger)
            : base(options.Value.HealthCheckMode, logger)
        {
            baseUrl = options.Value.BaseUrl;
        }

        protected override async Task<HealthCheckResult> PlatformHealthCheckAsync(HealthCheckContext context, CancellationToken cancellationToken)
        {
            // A null or empty base URL fails the check before any request is sent.
            if (String.IsNullOrEmpty(baseUrl))
                return HealthCheckResult.Unhealthy("Missing parameter 'baseUrl' in the configuration.");

            // A new client and handler are built on each run, and each request is limited to
            // fifteen seconds.
            HttpClient httpClient = new(new SocketsHttpHandler()
            {
                PooledConnectionLifetime = TimeSpan.FromMinutes(30),
                PooledConnectionIdleTimeout = TimeSpan.FromSeconds(10)
            })
            {
                DefaultRequestHeaders = { { "accept", "application/json" } },
                Timeout = TimeSpan.FromSeconds(15)
            };

            var baseUrlSlashed = baseUrl.EndsWith("/") ? baseUrl : $"{baseUrl}/";
            // The base URL must be absolute; a relative or malformed value throws
            // UriFormatException here.
            var baseUri = new Uri(baseUrlSlashed, UriKind.Absolute);
            var relativeUriReadiness = new Uri("health/readiness", UriKind.Relative);
            var relativeUriLive = new Uri("health/live", UriKind.Relative);
            var requestReadiness = new HttpRequestMessage
            {
                RequestUri = new Uri(baseUri, relativeUriReadiness),
                Method = HttpMethod.Get,
            };
            var requestLive = new HttpRequestMessage
            {
                RequestUri = new Uri(baseUri, relativeUriLive),
                Method = HttpMethod.Get,
            };

            var responseReadiness = await httpClient.SendAsync(requestReadiness, cancellationToken).ConfigureAwait(false);

            // Any status other than 404 is judged by the readiness response itself: only 2xx is
            // healthy. Only a missing readiness endpoint triggers the liveness probe.
            if (responseReadiness.StatusCode != HttpStatusCode.NotFound)
                return responseReadiness.IsSuccessStatusCode ? HealthCheckResult.Healthy() : HealthCheckResult.Unhealthy();

            var responseLive = await httpClient.SendAsync(requestLive, cancellationToken).ConfigureAwait(false);

            return responseLive.IsSuccessStatusCode ? HealthCheckResult.Healthy() : HealthCheckResult.Unhealthy();
        }
    }
}
