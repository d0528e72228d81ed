/*
 * Reports whether platform authorization is set up by resolving services from the container on
 * each call and checking them in a fixed order. It checks the authorization service, then the
 * Identity Manager service builder, then (when the builder is the concrete
 * IdentityManagerServiceBuilder) its application name and built-in role resource names, and last
 * the strict mode in AuthorizationServiceOptions. The first missing piece ends the check as
 * Unhealthy with a message naming it, so only one problem is reported per run. The strict mode
 * decides between Healthy and Degraded only after every earlier check passes.
 */
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Options;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions.HealthChecks;

public class PlatformAuthorizationHealthCheck(IServiceProvider serviceProvider) : IHealthCheck
{
    protected IServiceProvider ServiceProvider { get; } = serviceProvider;

    public Task<HealthCheckResult> CheckHealthAsync(HealthCheckContext context, CancellationToken cancellationToken = default)
    {
        try
        {

            var platformAuthorizationService = ServiceProvider.GetService<IPlatformAuthorizationService>();

            if (platformAuthorizationService == null)
            {
                return Task.FromResult(HealthCheckResult.Unhealthy($"{nameof(IPlatformAuthorizationService)} is not registered."));
            }

            var serviceBuilder = ServiceProvider.GetService<IIdentityManagerServiceBuilder>();
            if (serviceBuilder == null)
            {
                return Task.FromResult(HealthCheckResult.Unhealthy($"{nameof(IIdentityManagerServiceBuilder)} is not registered. Authorization metadata not set."));
            }

            // The property checks run only for this concrete type; any other
            // IIdentityManagerServiceBuilder implementation goes straight on to the strict mode
            // check.
            if (serviceBuilder is IdentityManagerServiceBuilder pserviceBuilder)
            {
                // The builder starts with an empty localized value, so a name without values is not set.
                if (pserviceBuilder.ApplicationName == null || pserviceBuilder.ApplicationName.Values.Count == 0)
                {
                    return Task.FromResult(HealthCheckResult.Unhealthy($"{nameof(IIdentityManagerServiceBuilder)}.{nameof(pserviceBuilder.ApplicationName)} is not set. Authorization metadata not set."));
                }

                if (pserviceBuilder.BuiltInRoleAuthorizationsEmbeddedResourceFile == null)
                {
                    return Task.FromResult(HealthCheckResult.Unhealthy($"{nameof(IIdentityManagerServiceBuilder)}.{nameof(pserviceBuilder.BuiltInRoleAuthorizationsEmbeddedResourceFile)} is not set. Authorization metadata not set."));
                }

                if (pserviceBuilder.BuiltInRolesEmbeddedResourceFile == null)
                {
                    return Task.FromResult(HealthCheckResult.Unhealthy($"{nameof(IIdentityManagerServiceBuilder)}.{nameof(pserviceBuilder.BuiltInRolesEmbeddedResourceFile)} is not set. Authorization metadata not set."));
                }
            }

            var options = ServiceProvider.GetService<IOptions<AuthorizationServiceOptions>>();

            // Exception mode is the only Healthy outcome. Both warning modes report Degraded, and
            // any other value, such as a number cast to the enum, also gives Degraded with its own
            // message.
            switch (options!.Value.ServiceRoleStrictMode)
            {
                case ServiceAuthorizationStrictMode.Warning:
                case ServiceAuthorizationStrictMode.WarningWithCustomAuthLog:
                    return Task.FromResult(HealthCheckResult.Degraded($"{nameof(IPlatformAuthorizationService)} service has development settings. Contains insecure settings."));
                case ServiceAuthorizationStrictMode.Exception:
                    return Task.FromResult(HealthCheckResult.Healthy());
                default:
                    return Task.FromResult(HealthCheckResult.Degraded($"{nameof(IPlatformAuthorizationService)}.{nameof(AuthorizationServiceOptions.ServiceRoleStrictMode)} have unknown value."));
            }
        }
        catch (Exception exception)
        {
            // Any exception thrown while resolving or reading services becomes a result with the
            // failure status configured on the registration, carrying the exception instead of a
            // description.
            return Task.FromResult(new HealthCheckResult(context.Registration.FailureStatus, exception: exception));
        }
    }
}
