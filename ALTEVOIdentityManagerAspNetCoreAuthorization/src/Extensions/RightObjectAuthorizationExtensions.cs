/*
 * Registers rights-object authorization in dependency injection. The core method binds
 * AuthorizationServiceOptions from a configuration section and adds a transient
 * IPlatformAuthorizationService. Both AddRightObjectAuthorization overloads call it, then add a
 * singleton policy provider and a singleton RightObjectAuthorizationHandler. The generic overload
 * uses the caller's provider type, and the other uses RightObjectAuthorizationPolicyProvider.
 */
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.IdentityManager.AspNetCore.Authorization;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Services;
using Microsoft.AspNetCore.Authorization;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization.Extensions;

public static class RightObjectAuthorizationExtensions
{
    public static IServiceCollection AddRightsObjectAuthorizationCore(this IServiceCollection services, IConfiguration configuration, string authConfigurationSectionName = null)
    {
        // With no section name, the section named AuthorizationServiceOptions is read; e.g. null
        // reads that section, while "Auth" reads "Auth".
        services.Configure<AuthorizationServiceOptions>(configuration.GetSection(authConfigurationSectionName ?? nameof(AuthorizationServiceOptions)));

        services.AddTransient<IPlatformAuthorizationService, PlatformAuthorizationService>();

        return services;
    }
    public static IServiceCollection AddRightObjectAuthorization<TProvider>(this IServiceCollection services, IConfiguration configuration, string authConfigurationSectionName = null)
        where TProvider : class, IAuthorizationPolicyProvider
    {
        AddRightsObjectAuthorizationCore(services, configuration, authConfigurationSectionName);

        // AddSingleton appends rather than replaces, so if several policy providers are
        // registered, resolving one returns the last registered.
        services.AddSingleton<IAuthorizationPolicyProvider, TProvider>();
        services.AddSingleton<IAuthorizationHandler, RightObjectAuthorizationHandler>();

        return services;
    }

    public static IServiceCollection AddRightObjectAuthorization(this IServiceCollection services, IConfiguration configuration, string authConfigurationSectionName = null)
    {
        AddRightsObjectAuthorizationCore(services, configuration, authConfigurationSectionName);

        services.AddSingleton<IAuthorizationPolicyProvider, RightObjectAuthorizationPolicyProvider>();
        services.AddSingleton<IAuthorizationHandler, RightObjectAuthorizationHandler>();

        return services;
    }
}
