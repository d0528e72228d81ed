using Microsoft.AspNetCore.Authentication;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.HttpOverrides;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Localization;
using Microsoft.Extensions.Options;
using ALTEVO.Core.ApiController.Options;
using ALTEVO.Core.HealthChecks.Extensions;
using IdentityServer4.AccessTokenValidation;
using Microsoft.AspNetCore.Authorization;
using Microsoft.AspNetCore.Localization;
using Microsoft.Extensions.DependencyInjection.Extensions;
using System.Globalization;
using ALTEVO.Core.ApiController.Authentication;
using ALTEVO.Core.ApiController.Localization;
using ALTEVO.Core.ApiController.HealthChecks;
using Microsoft.AspNetCore.Http;
using Microsoft.IdentityModel.Tokens;
using System.IdentityModel.Tokens.Jwt;
using System.Linq;
using System.Security.Claims;
using System.Threading.Tasks;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authentication;
using ALTEVO.Core.Identity.Contexts;
using Microsoft.Net.Http.Headers;
using System.Net.Http.Headers;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Primitives;

namespace ALTEVO.Core.ApiController.Extensions;

public static class ServiceCollectionExtensions
{
    /// <summary>
    /// This method adds whole existing claim transformations with extensible claim-principal model.
    /// </summary>
    /// <param name="services">reference for <see cref="IServiceCollection"/></param>
    /// <returns>reference for this <see cref="IServiceCollection"/></returns>
    public static IServiceCollection AddClaimTransformation(
        this IServiceCollection services)
    {
        // Every handler is registered under the same interface so the enumerable injected into
        // ExtensibleClaimsTransformation receives all of them.
        services.AddScoped<IClaimsTransformationHandler, RequestLanguageClaimTransformationHandler>();
        services.AddScoped<IClaimsTransformationHandler, RequestOrganizationClaimTransformationHandler>();
        services.AddScoped<IClaimsTransformation, ExtensibleClaimsTransformation>();
        // TryAdd leaves any identity service the host registered earlier in place.
        services.TryAddTransient<IIdentityOrganizationService, Authentication.IdentityService>();
        return services;
    }

    public static IServiceCollection AddPlatformAuthentication(
        this IServiceCollection services,
        IConfiguration configuration,
        Action<AuthenticationBuilder>? configureAuthentication = null)
    {
        // Challenge, authenticate and default schemes all point to the JWT bearer scheme so that
        // unauthenticated requests get a bearer challenge.
        var authenticationBuilder = services
            .AddAuthentication(o =>
            {
                o.DefaultChallengeScheme = JwtBearerDefaults.AuthenticationScheme;
                o.DefaultScheme = JwtBearerDefaults.AuthenticationScheme;
                o.DefaultAuthenticateScheme = JwtBearerDefaults.AuthenticationScheme;
            })
            .AddIdentityServerAuthentication(JwtBearerDefaults.AuthenticationScheme, opt =>
            {
                // Validation options come from the "SsoAuth" configuration section.
                configuration.Bind("SsoAuth", opt);
            });
        // Runs after the bearer scheme is added, so callers can register extra schemes next to it.
        configureAuthentication?.Invoke(authenticationBuilder);

        services.TryAddTransient<IIdentityService, Authentication.IdentityService>();

        return services;
    }

    public static IServiceCollection AddPlatformAuthorization(
        this IServiceCollection services,
        Action<AuthorizationOptions>? configureAuthorization = null)
    {
        services.AddSingleton<IAuthorizationHandler, OrganizationClaimRequirementHandler>();
        services.AddAuthorization(opt =>
        {
            // Builds on the existing default policy and adds the organization claim requirement,
            // so every plain Authorize attribute also demands that claim.
            opt.DefaultPolicy = new AuthorizationPolicyBuilder(opt.DefaultPolicy)
                .AddRequirements(new OrganizationClaimRequirement())
                .Build();
                // Runs after the default policy is set, so a caller may replace it.
                configureAuthorization?.Invoke(opt);
        });

        services.TryAddTransient<IIdentityService, Authentication.IdentityService>();

        return services;
    }

    /// <summary>
    /// This method will configure localization features to make them working with platform core.
    /// Service will be configured to utilize JSON format files. The localization utilize authenticated <c>JWT payload</c>.
    /// The actual language code is automatically obtained from HTTP request authorization header retrieved from <c>JWT payload</c> using language code custom claim.
    /// </summary>
    /// <param name="services">reference for <see cref="IServiceCollection"/></param>
    /// <param name="supportedCultures">nullable list of supported cultures, when <c>null</c> the supported cultures will be configured for English (us), German, Slovak and Czech as default.</param>
    /// <param name="customOptions">additional options for fine-tune functionality.</param>
    /// <returns>reference for this <see cref="IServiceCollection"/></returns>
    public static IServiceCollection AddLocalizationSupport(
        this IServiceCollection services,
        IList<CultureInfo>? supportedCultures = null,
        Action<RequestLocalizationOptions>? customOptions = null)
    {
        services.AddLocalization(options => options.ResourcesPath = "Resources");
        services.Configure<RequestLocalizationOptions>(options =>
        {
            SetupRequestLocalizationDefaultOptions(options, supportedCultures);

            // The cookie provider is moved to the end so the token locale provider added during
            // setup is consulted before any culture cookie.
            var cookieRequestCultureProvider = options.RequestCultureProviders.FirstOrDefault(r => r.GetType() == typeof(CookieRequestCultureProvider));
            if (cookieRequestCultureProvider is not null)
            {
                options.RequestCultureProviders.Remove(cookieRequestCultureProvider);
                options.RequestCultureProviders.Add(cookieRequestCultureProvider);
            }

            // Runs after the defaults and the reordering, so callers can override both.
            customOptions?.Invoke(options);
        });

        return services;
    }

    /// <summary>
    /// This method will configure localization features to make them working with platform core.
    /// Service will be configured to utilize JSON format files.
    /// The actual language code is automatically obtained HTTP request language code claim.
    /// </summary>
    /// <param name="services">reference for <see cref="IServiceCollection"/></param>
    /// <param name="supportedCultures">nullable list of supported cultures, when <c>null</c> the supported cultures will be configured for English (us), German, Slovak and Czech as default.</param>
    /// <param name="customOptions">additional options for fine-tune functionality.</param>
    /// <returns>reference for this <see cref="IServiceCollection"/></returns>
    public static IServiceCollection AddLocalizationSupportDefault(
        this IServiceCollection services,
        IList<CultureInfo>? supportedCultures = null,
        Action<RequestLocalizationOptions>? customOptions = null)
    {
        services.AddLocalization(options => options.ResourcesPath = "Resources");
        services.Configure<RequestLocalizationOptions>(options =>
        {
            SetupRequestLocalizationDefaultOptions(options, supportedCultures);

            customOptions?.Invoke(options);
        });
        return services;
    }

    private static void SetupRequestLocalizationDefaultOptions(RequestLocalizationOptions options, IList<CultureInfo>? supportedCultures)
    {
        // The same code is used for formatting culture and UI culture.
        options.DefaultRequestCulture = new RequestCulture(
            LocalizationContext.DefaultLanguageCode,
            LocalizationContext.DefaultLanguageCode);

        // When no list is given, en-US, de-DE, sk-SK and cs-CZ are supported; the same list backs
        // both culture sets.
        if (supportedCultures is null)
        {
            supportedCultures = new List<CultureInfo>
                    {
                        new("en-US"),
                        new("de-DE"),
                        new("sk-SK"),
                        new("cs-CZ")
                    };
        }
        options.SupportedCultures = supportedCultures;
        options.SupportedUICultures = supportedCultures;

        // Reads the locale claim straight from the bearer token without validating it, so it also
        // runs before or without authentication; only the language choice depends on it.
        var requestCultureProvider = new CustomRequestCultureProvider(context =>
        {
            var authHeader = context.Request.Headers[HeaderNames.Authorization];
            if (string.IsNullOrEmpty(authHeader))
            {
                // A null result tells the localization middleware to fall through to the next
                // provider.
                return Task.FromResult<ProviderCultureResult>(default!);
            }

            if (!AuthenticationHeaderValue.TryParse(authHeader, out var bearer))
            {
                return Task.FromResult<ProviderCultureResult>(default!);
            }

            var tokenHandler = new JwtSecurityTokenHandler();
            // Guards ReadJwtToken, which throws on values that are not a well-formed JWT.
            if (tokenHandler.CanReadToken(bearer.Parameter))
            {
                var token = tokenHandler.ReadJwtToken(bearer.Parameter);
                var localeClaim = token
                    .Claims
                    .FirstOrDefault(r => r.Type == KnownClaimTypes.Locale);
                // A culture outside the supported list is not applied by the middleware, which
                // then falls back to the next provider or the default.
                if (localeClaim?.Value is not null)
                {
                    return Task.FromResult(new ProviderCultureResult(localeClaim.Value));
                }
                else
                {
                    return Task.FromResult<ProviderCultureResult>(default!);
                }

            }

            return Task.FromResult<ProviderCultureResult>(default!);
        });
        // Appended after the built-in providers, so query string and Accept-Language rank above
        // the token locale.
        options.RequestCultureProviders.Add(requestCultureProvider);
    }

    /// <summary>
    /// Add support for reverse proxies
    /// </summary>
    /// <param name="services">use webapplication builder services</param>
    /// <param name="configuration">use configuration from webapplication builder</param>
    /// <param name="customOptions">use for customize default options stored on accepted headers</param>
    /// <returns>reference for this <see cref="IServiceCollection"/></returns>
    public static IServiceCollection AddReverseProxy(
        this IServiceCollection services,
        IConfiguration configuration,
        Action<ForwardedHeadersOptions>? customOptions = null)
    {
        services.Configure<ReverseProxyOptions>(configuration.GetSection("ReverseProxyOptions"));
        services.Configure<ForwardedHeadersOptions>(options =>
        {
            // Only For, Host and Proto are honoured; customOptions can widen this or set known
            // proxies and networks.
            options.ForwardedHeaders = ForwardedHeaders.XForwardedFor | ForwardedHeaders.XForwardedHost | ForwardedHeaders.XForwardedProto;
            customOptions?.Invoke(options);
        });

        return services;
    }

    public static IServiceCollection AddHealthCheckVersion<TAssemblyProvider>(
        this IServiceCollection services)
        where TAssemblyProvider : class, IComponentVersionHealthCheckAssemblyProvider
    {
        // Both version methods add a check named "Version"; calling both registers that name
        // twice.
        services.AddHealthChecks()
            .AddPlatformChecks()
            .Add(new HealthCheckRegistration(
                name: "Version",
                factory: _ => new ComponentVersionHealthCheck(_),
                failureStatus: null,
                tags: new string[] { "version" }));

        // Plain Add means a later call replaces the provider resolved for the check.
        services.AddTransient<IComponentVersionHealthCheckAssemblyProvider, TAssemblyProvider>();

        return services;
    }

    public static IServiceCollection AddHealthCheckVersionDefault<TStartup>(
        this IServiceCollection services)
        where TStartup : class
    {
        services.AddHealthChecks()
            .AddPlatformChecks()
            .Add(new HealthCheckRegistration(
                name: "Version",
                factory: _ => new ComponentVersionHealthCheck(_),
                failureStatus: null,
                tags: new string[] { "version" }));

        // TryAdd keeps any provider registered before this call and falls back to the assembly of
        // TStartup.
        services.TryAddTransient<IComponentVersionHealthCheckAssemblyProvider, DefaultAssemblyVersionProvider<TStartup>>();

        return services;
    }
}
