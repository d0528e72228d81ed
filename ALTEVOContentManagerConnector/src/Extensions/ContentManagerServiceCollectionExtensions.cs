using ALTEVO.ContentManager.Connector.Options;
using ALTEVO.Core.ApiConnector;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using System;

namespace ALTEVO.ContentManager.Connector.Extensions;

public static class ContentManagerServiceCollectionExtensions
{
    /// <summary>
    /// Registers the <see cref="ContentManagerClient"/> object in the specified <paramref name="services">services collection</paramref>.
    /// </summary>
    /// <param name="services">Services collection</param>
    /// <param name="customTokenProvider">Optional factory of the connector token provider.</param>
    /// <param name="options">ContentManager client options provider.</param>
    /// <returns>Returns the initial container builder with the applied changes.</returns>
    public static IServiceCollection AddContentManagerClient(this IServiceCollection services,
        Func<IServiceProvider, IConnectorTokenProvider>? customTokenProvider = null, Action<ContentManagerClientOptions>? options = null)
    {
        // The client is scoped, so each scope gets its own instance together with the token
        // provider that scope resolves.
        services.AddScoped<IContentManagerClient>(sp =>
        {
            var logger = sp.GetRequiredService<ILogger<ContentManagerClient>>();
            // A custom factory is used whenever one is given and it does not return null;
            // otherwise the provider registered in the container is required and resolution throws
            // if none exists.
            var connectorTokenProvider = customTokenProvider?.Invoke(sp) ?? sp.GetRequiredService<IConnectorTokenProvider>();
            if (options == null)
            {
                // Without a configure delegate, the options come from the options system, so they
                // must be bound or configured elsewhere.
                var clientOptions = sp.GetRequiredService<IOptions<ContentManagerClientOptions>>();
                var headerProviders = sp.GetServices<IRequestHeaderProvider>();
                return new ContentManagerClient(clientOptions, logger, connectorTokenProvider, headerProviders);
            }
            else
            {
                // With a delegate, the options system is bypassed completely: the delegate is
                // applied to a new default object each time the client is resolved, so any bound
                // configuration is ignored.
                var defaultOption = ContentManagerClientOptions.Default;
                options(defaultOption);
                // Every registered header provider is passed in; if none are registered, the
                // collection is empty.
                var headerProviders = sp.GetServices<IRequestHeaderProvider>();
                return new ContentManagerClient(defaultOption, logger, connectorTokenProvider, headerProviders);
            }
        });

        return services;
    }
}
