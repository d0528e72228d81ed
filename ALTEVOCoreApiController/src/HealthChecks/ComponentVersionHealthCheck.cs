/*
 * A health check that reports version details for assemblies chosen by a provider from DI, plus a
 * default provider that supplies the assembly containing TStartup and asks for its references. The
 * provider is resolved on every check. Each assembly becomes a keyed entry in the result's data
 * dictionary. Any exception thrown while collecting the data becomes a result with the
 * registration's failure status.
 */
using System;
using System.Collections.Generic;
using System.IO;
using System.Linq;
using System.Reflection;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;

namespace ALTEVO.Core.ApiController.HealthChecks
{
    public class ComponentVersionHealthCheck : IHealthCheck
    {
        public ComponentVersionHealthCheck(IServiceProvider serviceProvider)
        {
            ServiceProvider = serviceProvider;
        }

        protected IServiceProvider ServiceProvider { get; }

        public Task<HealthCheckResult> CheckHealthAsync(HealthCheckContext context, CancellationToken cancellationToken = default(CancellationToken))
        {

            try
            {
                // Because the provider is resolved here and not in the constructor, a missing
                // registration gives an Unhealthy result instead of a construction failure.
                var assemblyProvider = ServiceProvider.GetService<IComponentVersionHealthCheckAssemblyProvider>();
                if (assemblyProvider == null)
                {
                    return Task.FromResult(HealthCheckResult.Unhealthy("Implementation of IComponentVersionHealthCheckAssemblyProvider is not configured in DI."));
                }

                Dictionary<string, object> data = new Dictionary<string, object>();
                foreach (var assembly in assemblyProvider.GetVersionedAssemlies())
                {
                    // Keyed by simple assembly name; if two assemblies share a name, Add throws
                    // and the catch reports the failure status.
                    data.Add(
                        assembly.GetName().Name,
                        new
                        {
                            Name = assembly.FullName,
                            Version = assembly.GetName().Version.ToString(),
                            CreatedUtc = new FileInfo(assembly.Location).CreationTimeUtc,
                            ReferencedAssemblies = assemblyProvider.ShowReferencedAssemblies(assembly) ? assembly.GetReferencedAssemblies().Select(r => r.FullName).OrderBy(r => r).ToList() : null
                        }
                    );
                }

                return Task.FromResult(HealthCheckResult.Healthy("Versions", data));
            }
            catch (Exception exc)
            {
                // Uses the failure status set on the registration, which need not be Unhealthy,
                // with the exception attached and no description.
                return Task.FromResult(new HealthCheckResult(context.Registration.FailureStatus, null, exc));
            }
        }
    }

    public class DefaultAssemblyVersionProvider<TStartup> : IComponentVersionHealthCheckAssemblyProvider
    {
        public IEnumerable<Assembly> GetVersionedAssemlies()
        {
            yield return typeof(TStartup).Assembly;
        }

        public bool ShowReferencedAssemblies(Assembly assembly)
        {
            return true;
        }
    }
}
