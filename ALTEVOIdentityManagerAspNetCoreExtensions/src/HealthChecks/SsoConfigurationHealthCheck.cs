/*
 * Checks the SSO options resolved from the container on each call: missing options or an Authority
 * that Uri.TryCreate rejects give Unhealthy, anything else gives Healthy, and an exception gives
 * the registration's failure status.
 */
using ALTEVO.Core.Identity.Options;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Options;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions.HealthChecks;

public class SsoConfigurationHealthCheck(IServiceProvider serviceProvider) : IHealthCheck
{
    protected IServiceProvider ServiceProvider { get; } = serviceProvider;

    public Task<HealthCheckResult> CheckHealthAsync(HealthCheckContext context, CancellationToken cancellationToken = default)
    {
        try
        {

            var options = ServiceProvider.GetService<IOptions<SsoAuthOptions>>();

            if (options == null)
            {
                return Task.FromResult(HealthCheckResult.Unhealthy("Options SsoAuth  is not configured."));
            }

            // RelativeOrAbsolute accepts relative strings as well, so this rejects only values Uri
            // cannot parse at all, including a null Authority.
            if (!Uri.TryCreate(options.Value.Authority, UriKind.RelativeOrAbsolute, out _))
            {
                return Task.FromResult(HealthCheckResult.Unhealthy("SSO configuration contains unsupported Authority URL."));
            }
           

            return Task.FromResult(new HealthCheckResult(HealthStatus.Healthy));
        }
        catch (Exception exception)
        {
            return Task.FromResult(new HealthCheckResult(context.Registration.FailureStatus, exception: exception));
        }
    }
}
