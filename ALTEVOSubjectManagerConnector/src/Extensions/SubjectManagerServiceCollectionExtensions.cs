/*
 * Registers a scoped ISubjectManagerClient factory that builds a new SubjectManagerClient from the
 * service provider each time a scope resolves it. The token provider comes from the custom factory
 * when one is given and returns non-null; otherwise the registered IConnectorTokenProvider is
 * used. Without an options callback, settings come from the container's
 * IOptions<SubjectManagerClientOptions>. With a callback, a fresh default instance is configured
 * by it instead, and any bound configuration is ignored.
 */
using System;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity;
using ALTEVO.SubjectManager.Connector.Options;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;

namespace ALTEVO.SubjectManager.Connector.Extensions
{
    public static class SubjectManagerServiceCollectionExtensions
    {
        public static IServiceCollection AddSubjectManagerClient(this IServiceCollection services, Func<IServiceProvider, IConnectorTokenProvider> customTokenProvider = null, Action<SubjectManagerClientOptions> options = null)
        {
            // Scoped lifetime means each scope gets its own client, token provider and header
            // providers.
            services.AddScoped<ISubjectManagerClient>((IServiceProvider sp) =>
            {
                var logger = sp.GetRequiredService<Microsoft.Extensions.Logging.ILogger<SubjectManagerClient>>();
                // The null-coalescing fallback also applies when the custom factory itself returns
                // null.
                var getToken = customTokenProvider?.Invoke(sp) ?? sp.GetRequiredService<IConnectorTokenProvider>();
                var requestHeadersProviders = sp.GetServices<IRequestHeaderProvider>();
                if (options == null)
                {
                    var o = sp.GetRequiredService<IOptions<SubjectManagerClientOptions>>();
                    var runtimeContext = sp.GetRequiredService<IRuntimeContext>();
                    return new SubjectManagerClient(o, logger, getToken, requestHeadersProviders, runtimeContext);
                }
                else
                {
                    // Default builds a new instance on every access, so the callback mutates an
                    // object private to this client.
                    var o = SubjectManagerClientOptions.Default;
                    var runtimeContext = sp.GetRequiredService<IRuntimeContext>();
                    options(o);
                    return new SubjectManagerClient(o, logger, getToken, requestHeadersProviders, runtimeContext);
                }
            });
            return services;
        }
    }
}
