/*
 * Provides the entry points an ASP.NET Core application calls to add identity management at
 * startup and to add its middleware and health endpoints. Each AddIdentityManager overload follows
 * the same path: shared registrations, then either the built-in SSO authentication and
 * authorization or a caller-supplied setup, then creation of the service builder. The overloads
 * differ only in the runtime context scope type and in whether SignalR URLs and a token query
 * parameter are passed on to authentication. UseIdentityManager adds the matching request
 * pipeline, and MapPlatformHealthChecks exposes the health checks registered during service setup.
 */
using ALTEVO.Core.ApiController.Extensions;
using ALTEVO.Core.ApiController.SignalR.Extensions;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Extensions;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.MetadataExchange;
using ALTEVO.Core.MetadataExchange.Extensions;
using ALTEVO.Core.MetadataExchange.Options;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Extensions;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Middlewares;
using ALTEVO.IdentityManager.AspNetCore.Extensions.HealthChecks;
using ALTEVO.IdentityManager.AspNetCore.Extensions.Services;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Connector.Options;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Diagnostics.HealthChecks;
using Microsoft.AspNetCore.Http;
using Microsoft.AspNetCore.Routing;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using System.Text.Json;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions
{
    /// <summary>
    /// IdentityManagerStartupExtensions
    /// </summary>
    public static class StartupBuilderExtensions
    {
        /// <summary>
        /// Enables SSO
        /// </summary>
        /// <param name="services">Service collection</param>
        /// <param name="configuration">Configuration</param>
        /// <param name="customSsoIdentitySetup">Custom SSO configuration</param>
        /// <returns><see cref="IIdentityManagerServiceBuilder"/> object</returns>
        public static IIdentityManagerServiceBuilder AddIdentityManager
        (
            this IServiceCollection services,
            IConfiguration configuration,
            Action<IServiceCollection>? customSsoIdentitySetup = null
        )
        {
            // Shared registrations come first and use the default RuntimeContextScope as the
            // runtime context scope.
            services = AddIdentityCommon<RuntimeContextScope>(services, configuration);

            // A custom setup replaces AddSsoIdentity completely, so platform authentication,
            // platform authorization and right-object authorization are not registered here; the
            // callback must add whatever it needs.
            if (customSsoIdentitySetup is null)
            {
                services =
                    AddSsoIdentity
                    (
                        services,
                        configuration
                    );
            }
            else
            {
                customSsoIdentitySetup(services);
            }

            // The builder is created after authentication is configured and is returned so the
            // caller can chain its Set methods.
            var builder =
                CreateBuilder
                (
                    services,
                    configuration
                );

            return builder;
        }

        /// <summary>
        /// Enables SSO
        /// </summary>
        /// <typeparam name="TRuntimeContextScopeImplementation">Type of the custom runtime context implementation</typeparam>
        /// <param name="services">Service collection</param>
        /// <param name="configuration">Configuration</param>
        /// <param name="customSsoIdentitySetup">Custom SSO configuration</param>
        /// <returns><see cref="IIdentityManagerServiceBuilder"/> object</returns>
        public static IIdentityManagerServiceBuilder AddIdentityManager<TRuntimeContextScopeImplementation>
        (
            this IServiceCollection services,
            IConfiguration configuration,
            Action<IServiceCollection>? customSsoIdentitySetup = null
        ) where TRuntimeContextScopeImplementation : class, IRuntimeContextScope
        {
            // Same flow as the non-generic overload, but the application's own
            // IRuntimeContextScope class is registered in place of RuntimeContextScope.
            services = AddIdentityCommon<TRuntimeContextScopeImplementation>(services, configuration);

            if (customSsoIdentitySetup is null)
            {
                services =
                    AddSsoIdentity
                    (
                        services,
                        configuration
                    );
            }
            else
            {
                customSsoIdentitySetup(services);
            }

            var builder =
                CreateBuilder
                (
                    services,
                    configuration
                );

            return builder;
        }

        /// <summary>
        /// Enables SSO
        /// </summary>
        /// <param name="services">Service collection</param>
        /// <param name="configuration">Configuration</param>
        /// <param name="signalRKnownUrls">SignalR known URLs</param>
        /// <param name="accessTokenQueryParameter">SignalR access token query parameter</param>
        /// <param name="customSsoIdentitySetup">Custom SSO configuration</param>
        /// <returns><see cref="IIdentityManagerServiceBuilder"/> object</returns>
        public static IIdentityManagerServiceBuilder AddIdentityManager
        (
            this IServiceCollection services,
            IConfiguration configuration,
            IEnumerable<string> signalRKnownUrls,
            string accessTokenQueryParameter = "access_token",
            Action<IServiceCollection>? customSsoIdentitySetup = null
        )
        {
            // Only the default path uses the SignalR URLs and token parameter; if a custom setup
            // is given, both arguments are ignored.
            services = AddIdentityCommon<RuntimeContextScope>(services, configuration);

            if (customSsoIdentitySetup is null)
            {
                services = AddSsoIdentity
                (
                    services,
                    configuration,
                    signalRKnownUrls,
                    accessTokenQueryParameter
                );
            }
            else
            {
                customSsoIdentitySetup(services);
            }

            var builder =
                CreateBuilder
                (
                    services,
                    configuration
                );

            return builder;
        }

        /// <summary>
        /// Enables SSO
        /// </summary>
        /// <typeparam name="TRuntimeContextScopeImplementation">Type of the custom runtime context implementation</typeparam>
        /// <param name="services">Service collection</param>
        /// <param name="configuration">Configuration</param>
        /// <param name="signalRKnownUrls">SignalR known URLs</param>
        /// <param name="accessTokenQueryParameter">SignalR access token query parameter</param>
        /// <param name="customSsoIdentitySetup">Custom SSO configuration</param>
        /// <returns><see cref="IIdentityManagerServiceBuilder"/> object</returns>
        public static IIdentityManagerServiceBuilder AddIdentityManager<TRuntimeContextScopeImplementation>
        (
            this IServiceCollection services,
            IConfiguration configuration,
            IEnumerable<string> signalRKnownUrls,
            string accessTokenQueryParameter = "access_token",
            Action<IServiceCollection>? customSsoIdentitySetup = null
        ) where TRuntimeContextScopeImplementation : class, IRuntimeContextScope
        {
            // Combines the custom runtime context scope type with the SignalR-aware authentication
            // setup.
            services = AddIdentityCommon<TRuntimeContextScopeImplementation>(services, configuration);

            if (customSsoIdentitySetup is null)
            {
                services = AddSsoIdentity
                (
                    services,
                    configuration,
                    signalRKnownUrls,
                    accessTokenQueryParameter
                );
            }
            else
            {
                customSsoIdentitySetup(services);
            }

            var builder =
                CreateBuilder
                (
                    services,
                    configuration
                );

            return builder;
        }

        /// <summary>
        /// Holds the registrations shared by all four overloads: caching, options, runtime
        /// contexts, the identity manager client and the health checks.
        /// </summary>
        private static IServiceCollection AddIdentityCommon<TRuntimeContextScopeImplementation>
        (
            IServiceCollection services,
            IConfiguration configuration
        ) where TRuntimeContextScopeImplementation : class, IRuntimeContextScope
        {
            services.AddMemoryCache();

            services.AddOptions();

            //Runtime context
            services.AddRuntimeContexts();
            // The type argument chosen by the public overload is the implementation registered for
            // the runtime context scope.
            services.AddRuntimeContextScope<TRuntimeContextScopeImplementation>();

            //Connector
            services.Configure<SsoAuthOptions>(configuration.GetSection("SsoAuth"));
            // The "SsoAuth" and "IdentityManagerClientOptions" sections are bound to options here,
            // so the client registered next reads its settings from them.
            services.Configure<IdentityManagerClientOptions>(configuration.GetSection("IdentityManagerClientOptions"));
            services.AddIdentityManagerClient();

            // Health check
            services.AddHealthChecks()
                .Add(new HealthCheckRegistration
                (
                    "SSO",
                    sp => new SsoConfigurationHealthCheck(sp),
                    null,
                    new[] { "ready", "auth" })
                )
                .Add(new HealthCheckRegistration
                (
                    "IDM.AuthorizationConfig",
                    sp => new AuthorizationConfigurationHealthCheck(sp),
                    null,
                    new[] { "ready", "auth" })
                )
                .Add(new HealthCheckRegistration
                (
                    "IDM.AuthorizationService",
                    sp => new PlatformAuthorizationHealthCheck(sp),
                    null,
                    new[] { "ready", "auth" })
                );

            // The three health checks registered above share the "ready" and "auth" tags and pass
            // null as the failure status, so a failing check is reported with the registration's
            // default status, Unhealthy.
            return services;
        }

        /// <summary>
        /// Default SSO path: authentication from configuration, then platform authorization, then
        /// right-object authorization.
        /// </summary>
        private static IServiceCollection AddSsoIdentity
        (
            IServiceCollection services,
            IConfiguration configuration
        )
        {
            services.AddPlatformAuthentication(configuration);

            services.AddPlatformAuthorization();

            services.AddRightObjectAuthorization(configuration);

            return services;
        }

        /// <summary>
        /// Same as the other AddSsoIdentity, except that the SignalR known URLs and the token query
        /// parameter are passed to authentication.
        /// </summary>
        private static IServiceCollection AddSsoIdentity
        (
            IServiceCollection services,
            IConfiguration configuration,
            IEnumerable<string> signalRKnownUrls,
            string accessTokenQueryParameter = "access_token"
        )
        {
            services.AddPlatformAuthentication
            (
                configuration,
                signalRKnownUrls,
                accessTokenQueryParameter
            );

            services.AddPlatformAuthorization();

            services.AddRightObjectAuthorization(configuration);

            return services;
        }

        /// <summary>
        /// Creates the builder, registers it, and sets up the metadata exchange that the identity
        /// manager uses.
        /// </summary>
        private static IIdentityManagerServiceBuilder CreateBuilder
        (
            IServiceCollection services,
            IConfiguration configuration
        )
        {
            var builder = new IdentityManagerServiceBuilder(services, configuration);
            // The instance is registered rather than a type, so every resolution returns the
            // object the caller configures through the returned builder.
            services.AddSingleton<IIdentityManagerServiceBuilder>(builder);

            // TryAdd only registers the handler if none exists yet, so an application that
            // registered its own importer handler earlier keeps it.
            services.TryAddTransient<IMetadataImporterServiceHandler, MetadataImporterServiceHandler>();

            // The application code is read once, here, and captured by the options delegate below;
            // it is null if the key is missing.
            var applicationCode = configuration["AuthorizationServiceOptions:ApplicationCode"];
            services.Configure<MetadataExchangeOptions>(options =>
            {
                // Requests metadata under the "SYTANIA-IDM-AP-" prefix, tagged with the
                // Authorization metadata code.
                options.SetHostService(applicationCode)
                    .AddRequestMetadata("SYTANIA-IDM-AP-", MetadataCodeEnum.Authorization.ToString());
            });
            // AddTransient adds another registration alongside any existing accept handlers
            // instead of replacing them.
            services.AddTransient<IMetadataAcceptHandler, IdmMetadataAcceptHandler>();
            services.AddMetadataExchange();

            return builder;
        }

        /// <summary>
        /// Uses Identity platform middlewares
        /// </summary>
        /// <param name="app">Application builder</param>
        /// <returns>Application builder</returns>
        public static IApplicationBuilder UseIdentityManager(this IApplicationBuilder app)
        {
            // Platform identity contexts are added before and again after UseAuthorization, and
            // the API endpoint rights middleware always comes last.
            app.UsePlatformIdentityContexts();

            app.UseAuthorization();

            app.UsePlatformIdentityContexts();

            app.UseMiddleware<AuthorizeByApiEndpointRightsMiddleware>();

            return app;
        }

        /// <summary>
        /// Uses Identity platform middlewares
        /// </summary>
        /// <param name="app">Application builder</param>
        /// <param name="beforeApiAuthorize">Action executed just before ApiAuthorize middleware</param>
        /// <returns>Application builder</returns>
        public static IApplicationBuilder UseIdentityManager
        (
            this IApplicationBuilder app,
            Action<IApplicationBuilder>? beforeApiAuthorize
        )
        {
            app.UsePlatformIdentityContexts();

            app.UseAuthorization();

            app.UsePlatformIdentityContexts();

            // The optional callback can add middleware between the identity contexts and the API
            // rights check; if it is null, the pipeline is the same as in the overload without it.
            beforeApiAuthorize?.Invoke(app);

            app.UseMiddleware<AuthorizeByApiEndpointRightsMiddleware>();

            return app;
        }

        /// <summary>
        /// Maps the platform health checks
        /// </summary>
        /// <param name="endpoints"></param>
        public static void MapPlatformHealthChecks(this IEndpointRouteBuilder endpoints)
        {
            // The predicate rejects every check, so none of them run and the endpoint reports
            // healthy whenever the app can answer the request.
            endpoints.MapHealthChecks("/health/live", new HealthCheckOptions
            {
                Predicate = _ => false
            });

            // Runs every registered health check and writes a JSON report; only this endpoint
            // requires an authorized caller.
            endpoints.MapHealthChecks("/health/ready", new HealthCheckOptions
            {
                Predicate = _ => true,
                ResponseWriter = async (ctx, report) =>
                {
                    ctx.Response.ContentType = "application/json";
                    // The status code is always 200 whatever the report says, so callers must read
                    // the status field in the body to tell healthy from unhealthy.
                    ctx.Response.StatusCode = 200;
                    // Each entry lists the check name, status, duration, tags and description, for
                    // example the "SSO" check with tags "ready" and "auth".
                    var payload = JsonSerializer.Serialize(new
                    {
                        status = report.Status.ToString(),
                        totalDuration = report.TotalDuration.ToString(),
                        entries = report.Entries?.Select(x => new
                            {
                                key = x.Key,
                                status = x.Value.Status.ToString(),
                                duration = x.Value.Duration.ToString(),
                                tags = x.Value.Tags,
                                description = x.Value.Description
                            })
                            .ToList()
                    });
                    await ctx.Response.WriteAsync(payload);
                }
            }).RequireAuthorization();
        }
    }
}
