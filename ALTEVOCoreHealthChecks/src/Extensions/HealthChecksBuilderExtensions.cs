using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Options;

namespace ALTEVO.Core.HealthChecks.Extensions;

public static class HealthChecksBuilderExtensions
{
    /// <summary>
    /// Adds, with the tag "readiness", the health check of every options class that implements
    /// IPlatformHealthCheckableOptions&lt;THealthCheck&gt; and is configured in the container
    /// (Configure/Bind). The container is read when the health check options are first built,
    /// so registrations made after this call count too. Calling it twice adds nothing more.
    /// </summary>
    public static IHealthChecksBuilder AddPlatformChecks(this IHealthChecksBuilder builder)
    {
        builder.Services.TryAddEnumerable(ServiceDescriptor.Singleton<IConfigureOptions<HealthCheckServiceOptions>>(new PlatformChecksSetup(builder.Services)));
        return builder;
    }

    private sealed class PlatformChecksSetup(IServiceCollection services) : IConfigureOptions<HealthCheckServiceOptions>
    {
        public void Configure(HealthCheckServiceOptions options)
        {
            var checkTypes = services
                .Where(d => d.ServiceType.IsGenericType && d.ServiceType.GetGenericTypeDefinition() == typeof(IConfigureOptions<>))
                .Select(d => d.ServiceType.GetGenericArguments()[0])
                .SelectMany(o => o.GetInterfaces())
                .Where(i => i.IsGenericType && i.GetGenericTypeDefinition() == typeof(IPlatformHealthCheckableOptions<>))
                .Select(i => i.GetGenericArguments()[0])
                .Distinct();

            foreach (var checkType in checkTypes)
            {
                var name = checkType.IsGenericType ? $"{checkType.Name.Split('`')[0]}<{checkType.GetGenericArguments()[0].Name}>" : checkType.Name;
                if (options.Registrations.Any(r => r.Name == name)) continue;
                options.Registrations.Add(new HealthCheckRegistration(name,
                    sp => (IHealthCheck)ActivatorUtilities.CreateInstance(sp, checkType),
                    failureStatus: null, tags: new[] { "readiness" }));
            }
        }
    }
}
