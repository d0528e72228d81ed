/*
 * Registers a scoped IIdentityProviderClient in two variants that differ only in the token
 * provider handed to the client. The first registers and uses IdentityProviderClientTokenProvider,
 * and the second uses whatever IConnectorTokenProvider the container already holds. Both factories
 * also resolve a logger and all IRequestHeaderProvider registrations. They take options from
 * IOptions when no delegate is given, or from IdentityProviderClientOptions.Default after the
 * delegate has run on it.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.IdentityProvider.Connector;
using ALTEVO.IdentityProvider.Connector.Options;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;

namespace ALTEVO.IdentityProvider.AspNetCore.Extensions;

public static class IdentityProviderServiceCollectionExtensions
{
    /// <summary>
    /// Adds the identity provider client.
    /// </summary>
    /// <param name="services">The services.</param>
    /// <param name="options">The options.</param>
    /// <returns>IServiceCollection.</returns>
    public static IServiceCollection AddIdentityProviderClient(this IServiceCollection services, Action<IdentityProviderClientOptions>? options = null)
    {
        // Registered here so the factory below can resolve it; the delegate-identity variant does
        // not add it.
        services.AddScoped<IdentityProviderClientTokenProvider>();
        services.AddScoped<IIdentityProviderClient>(sp =>
        {
            var sLogger = sp.GetRequiredService<ILogger<IdentityProviderClient>>();
            var sTokenProviderInternal = sp.GetRequiredService<IdentityProviderClientTokenProvider>();
            // GetServices yields an empty sequence when no header providers are registered, so
            // none is not an error.
            var sProviders = sp.GetServices<IRequestHeaderProvider>();

            if (options == null)
            {
                var sOptions = sp.GetRequiredService<IOptions<IdentityProviderClientOptions>>();
                return new IdentityProviderClient(sOptions, sLogger, sTokenProviderInternal, sProviders);
            }

            var sDefaultOption = IdentityProviderClientOptions.Default;
            // The delegate runs each time the factory runs, which is once per scope that resolves
            // the client.
            options.Invoke(sDefaultOption);
            return new IdentityProviderClient(sDefaultOption, sLogger, sTokenProviderInternal, sProviders);
        });
        return services;
    }
    /// <summary>
    /// Adds the identity provider client delegate identity.
    /// </summary>
    /// <param name="services">The services.</param>
    /// <param name="options">The options.</param>
    /// <returns>IServiceCollection.</returns>
    public static IServiceCollection AddIdentityProviderClientDelegateIdentity(this IServiceCollection services, Action<IdentityProviderClientOptions>? options = null)
    {
        services.AddScoped<IIdentityProviderClient>(sp =>
        {
            var sLogger = sp.GetRequiredService<ILogger<IdentityProviderClient>>();
            // GetRequiredService throws at resolve time if no IConnectorTokenProvider was
            // registered, since this method adds none.
            var sTokenProvider = sp.GetRequiredService<IConnectorTokenProvider>();
            var sProviders = sp.GetServices<IRequestHeaderProvider>();

            if (options == null)
            {
                var sOptions = sp.GetRequiredService<IOptions<IdentityProviderClientOptions>>();
                return new IdentityProviderClient(sOptions, sLogger, sTokenProvider, sProviders);
            }

            var sDefaultOption = IdentityProviderClientOptions.Default;
            options.Invoke(sDefaultOption);
            return new IdentityProviderClient(sDefaultOption, sLogger, sTokenProvider, sProviders);
        });
        // Returns the same collection so registrations can be chained.
        return services;
    }
}
