/*
 * Extension methods that build parts of the request pipeline: request localization from registered
 * options, reverse-proxy scheme and path rewriting, the middleware that fills per-request
 * identity, trace and localization contexts, and the health check endpoints. The Use* methods add
 * middleware in the order they are called, so their call order in startup decides what later
 * middleware sees. UsePlatformIdentityContexts reads context.User, so authentication must be added
 * before it. The four health routes differ in which tagged checks they run, how they map statuses
 * to HTTP codes and how they write the body.
 */
using ALTEVO.Core.ApiController.HealthChecks;
using ALTEVO.Core.ApiController.Middlewares;
using ALTEVO.Core.ApiController.Options;
using ALTEVO.Core.HealthChecks.Helpers;
using ALTEVO.Core.HealthChecks.Options;
using Microsoft.AspNetCore;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Diagnostics.HealthChecks;
using Microsoft.AspNetCore.Http;
using Microsoft.AspNetCore.Routing;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Microsoft.Extensions.Options;
using System;
using System.Linq;
using System.Text.Json;

namespace ALTEVO.Core.ApiController.Extensions
{
    public static class ApplicationBuilderExtensions
    {
        /// <summary>
        /// Configures request localization from the registered <see cref="RequestLocalizationOptions"/>.
        /// </summary>
        /// <param name="app">Application builder</param>
        /// <returns>Next application builder for chaining</returns>
        public static IApplicationBuilder UseLocalizationSupport(this IApplicationBuilder app)
        {
            // Resolved once from the root provider while the pipeline is built, so the
            // localization settings are fixed for the app's lifetime rather than read per request.
            var options = app.ApplicationServices.GetService<IOptions<RequestLocalizationOptions>>();
            app.UseRequestLocalization(options.Value);

            return app;
        }

        /// <summary>
        /// Configure request URI and scheme to reflect HTTP header set of reverse-proxy (forward).
        /// </summary>
        /// <param name="app">Application builder</param>
        /// <returns>Next application builder for chaining</returns>
        public static IApplicationBuilder UseReverseProxy(this IApplicationBuilder app, IOptions<ReverseProxyOptions> options)
        {
            // A null options object or null Value falls back to the defaults: enabled, BasePath
            // "/", forced https and Passed mode.
            ReverseProxyOptions opt = options?.Value ?? new ReverseProxyOptions();

            // Force https
            if (opt.Enabled && opt.ForceHttpsScheme)
            {
                // Runs for every request before all middleware added later, so redirects and
                // generated links use https even when the hop from the proxy to the app is plain
                // http.
                app.Use((context, next) =>
                {
                    context.Request.Scheme = Uri.UriSchemeHttps;
                    return next();
                });
            }

            // Configure relative path
            if (opt.Enabled)
            {
                app.UseForwardedHeaders();
                // Checked at startup, so a bad value stops the app from starting. "/api" passes;
                // "api", "" and "  " throw.
                if (string.IsNullOrWhiteSpace(opt.BasePath) || opt.BasePath.StartsWith('/') == false)
                {
                    string message = "Value BasePath in ReverseProxyOptions is not valid. Can't be null, empty or contains white-space characters and must be start with '/'.";
                    throw new InvalidOperationException(message);
                }

                switch (opt.UriMode)
                {
                    case ReverseProxyUriMode.Passed:
                        // UsePathBase moves a matching prefix from Path to PathBase. With BasePath
                        // "/api", "/api/orders" becomes PathBase "/api" and Path "/orders";
                        // requests without the prefix pass through unchanged.
                        app.UsePathBase(opt.BasePath);
                        break;
                    case ReverseProxyUriMode.Trimmed:
                        // For proxies that already strip the prefix: Path is left as is and
                        // PathBase is set on every request, so generated links get the prefix
                        // back. Path "/orders" becomes PathBase "/api", Path "/orders".
                        app.Use((context, next) =>
                        {
                            context.Request.PathBase = new PathString(opt.BasePath);
                            return next();
                        });
                        break;
                    case ReverseProxyUriMode.Append:
                        // Strips the prefix from Path but leaves PathBase empty, so generated
                        // links lack it. StartsWithSegments matches whole segments only:
                        // "/api/orders" becomes "/orders", while "/apix/orders" is left alone.
                        app.Use((context, next) =>
                        {
                            if (context.Request.Path.StartsWithSegments(opt.BasePath, out var pathWithourBase))
                            {
                                context.Request.Path = pathWithourBase;
                            }
                            return next();
                        });
                        break;
                    case ReverseProxyUriMode.Unchanged:
                        break;
                    default:
                        // Reached by enum values outside the declared members, such as an unknown
                        // number bound from configuration.
                        throw new NotSupportedException($"Reverse proxy configuration contains invalid '{opt.UriMode}'.");
                }
            }

            return app;
        }

        /// <summary>
        /// Configures platform request security context provider.
        /// Requires platform authentication initialized before.
        /// </summary>
        /// <param name="app">Application builder</param>
        /// <returns>Next application builder for chaining</returns>
        public static IApplicationBuilder UsePlatformIdentityContexts(this IApplicationBuilder app)
        {
            app.UseMiddleware<IdentityContextMiddleware>();
            return app;
        }

        /// <summary>
        /// Maps version, readiness, liveness and startup health checks.
        /// </summary>
        /// <param name="endpoints">IEndpointRouteBuilder</param>
        public static void MapVersionHealthChecks(this IEndpointRouteBuilder endpoints)
        {
            // Runs only checks tagged "version" and always answers 200, whatever the overall
            // status. The route requires an authorized caller.
            endpoints.MapHealthChecks(
                "/health/version",
                new HealthCheckOptions()
                {
                    Predicate = o => o.Tags.Any(r => r == "version"),
                    ResponseWriter = async (ctx, report) =>
                    {
                        ctx.Response.ContentType = "application/json";
                        ctx.Response.StatusCode = StatusCodes.Status200OK;

                        // Writes the overall status plus each entry's key, status and Data
                        // dictionary, which is where version details such as those from
                        // ComponentVersionHealthCheck appear.
                        await ctx.Response.WriteAsync(JsonSerializer.Serialize(new
                        {
                            Status = report.Status.ToString(),
                            Entries = report.Entries?.Select(x => new { Key = x.Key, Status = x.Value.Status.ToString(), Data = x.Value.Data })?.ToList()
                        }));
                    }
                }
            ).RequireAuthorization();

            // Degraded still maps to 200, so a degraded instance keeps counting as ready; only
            // Unhealthy gives 503.
            endpoints.MapHealthChecks("/health/readiness", new HealthCheckOptions()
            {
                Predicate = healthCheck => healthCheck.Tags.Contains("readiness"),
                ResultStatusCodes =
                {
                    [HealthStatus.Healthy] = StatusCodes.Status200OK,
                    [HealthStatus.Degraded] = StatusCodes.Status200OK,
                    [HealthStatus.Unhealthy] = StatusCodes.Status503ServiceUnavailable
                },
                ResponseWriter = (context, healthReport) =>
                {
                    // Read from the request's services on every call; if the options are missing
                    // or the flag is not true, the plain-text body is written.
                    var opt = context.RequestServices.GetService<IOptions<PlatformHealthCheckConfigurationOptions>>();
                    if (opt?.Value?.ExtendedHealthCheckResponse == true)
                    {
                        context.Response.ContentType = "application/json; charset=utf-8";
                        return context.Response.WriteAsync(HealthCheckResponseHelper.GetExtendedHealthCheckResponse(healthReport));
                    }
                    else
                    {
                        context.Response.ContentType = "text/plain";
                        return context.Response.WriteAsync(HealthCheckResponseHelper.GetSimpleHealthCheckResponse(healthReport));
                    }
                }
            });

            // A predicate that is always false runs no checks, so the report is Healthy and 200
            // whenever the app can answer at all.
            endpoints.MapHealthChecks("/health/liveness", new HealthCheckOptions()
            {
                Predicate = _ => false
            });

            // Runs only checks tagged "startup" and uses the default writer and status mapping.
            endpoints.MapHealthChecks("/health/startup", new HealthCheckOptions()
            {
                Predicate = healthCheck => healthCheck.Tags.Contains("startup")
            });

        }
    }
}
