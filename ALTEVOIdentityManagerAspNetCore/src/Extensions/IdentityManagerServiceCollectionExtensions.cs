/*
 * Registers the Identity Manager client and its authorization metadata import services in the
 * dependency injection container. Each scope gets one client, built by a factory from the logger,
 * the token provider and every registered header provider. Its options come either from the
 * options system or from a delegate passed by the caller.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.AspNetCore.Services;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions;

public static class IdentityManagerServiceCollectionExtensions
{
    /// <summary>
    /// Registers HTTP client adapter for managing authorization data from Identity Manager
    /// </summary>
    /// <param name="services"></param>
    /// <param name="options"></param>
    /// <returns></returns>
    public static IServiceCollection AddIdentityManagerClient(
        this IServiceCollection services,
        Action<IdentityManagerClientOptions>? options = null)
    {
        // TryAdd keeps any token provider registered before this call, so the forwarding provider
        // is only a fallback.
        services.TryAddScoped<IConnectorTokenProvider, ConnectorTokenForwardProvider>();
        // This registration is not guarded by TryAdd, so calling this method twice adds two client
        // registrations, and the later one wins when a single client is resolved.
        services.AddScoped<IIdentityManagerClient>(sp =>
        {
            var loggger = sp.GetRequiredService<ILogger<IdentityManagerClient>>();
            var tokenProvider = sp.GetRequiredService<IConnectorTokenProvider>();
            var requestHeaderProviders = sp.GetServices<IRequestHeaderProvider>();

            // Without a delegate, option values bound through the options system, such as with
            // services.Configure, are passed on to the client.
            if (options is null)
            {
                var connectorOptions = sp.GetRequiredService<IOptions<IdentityManagerClientOptions>>();
                return new IdentityManagerClient(
                    options: connectorOptions,
                    logger: loggger,
                    tokenProvider: tokenProvider,
                    headerProviders: requestHeaderProviders,
                    baseClient: null);
            }

            // The delegate runs on each resolution, once per scope, and edits the options taken
            // from Default before the client is built.
            var connectorOptions2 = IdentityManagerClientOptions.Default;
            options(connectorOptions2);

            return new IdentityManagerClient(
                options: connectorOptions2,
                logger: loggger,
                tokenProvider: tokenProvider,
                headerProviders: requestHeaderProviders,
                baseClient: null);
        });

        services.TryAddScoped<IBuiltInAuthorizationMetadataExchangeHandler, BuiltInAuthorizationMetadataExchangeHandler>();
        services.AddScoped<IBuiltInAuthorizationMetadataExchangeProvider, BuiltInAuthorizationMetadataExchangeProvider>();
        return services;
    }
}
