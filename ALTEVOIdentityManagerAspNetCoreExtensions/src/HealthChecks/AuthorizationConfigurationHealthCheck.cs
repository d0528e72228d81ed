/*
 * Reports the service unhealthy when either the authorization service options or the identity
 * manager client options cannot be resolved from the service provider. It checks the authorization
 * options first and names the first one that is missing; otherwise it reports healthy.
 */
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using ALTEVO.IdentityManager.Connector.Options;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Options;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions.HealthChecks;

public class AuthorizationConfigurationHealthCheck : IHealthCheck
{
    public AuthorizationConfigurationHealthCheck(IServiceProvider serviceProvider)
    {
        ServiceProvider = serviceProvider;
    }

    /// <summary>
    /// Provider given to the constructor; every lookup in CheckHealthAsync goes through it.
    /// </summary>
    protected IServiceProvider ServiceProvider { get; }

    public Task<HealthCheckResult> CheckHealthAsync(HealthCheckContext context, CancellationToken cancellationToken = default)
    {
        try
        {
            var authOptions = ServiceProvider.GetService<IOptions<AuthorizationServiceOptions>>();
            if (authOptions == null)
            {
                return Task.FromResult(HealthCheckResult.Unhealthy("Options AuthorizationServiceOptions is not configured."));
            }

            var idmClientOptions = ServiceProvider.GetService<IOptions<IdentityManagerClientOptions>>();
            if (idmClientOptions == null)
            {
                return Task.FromResult(HealthCheckResult.Unhealthy("Options IdentityManagerClientOptions is not configured."));
            }

            return Task.FromResult(HealthCheckResult.Healthy());
        }
        catch (Exception ex)
        {
            // An exception thrown while resolving is not rethrown; it is reported with the failure
            // status chosen when the check was registered, with the exception attached.
            return Task.FromResult(new HealthCheckResult(context.Registration.FailureStatus, exception: ex));
        }
    }
}
