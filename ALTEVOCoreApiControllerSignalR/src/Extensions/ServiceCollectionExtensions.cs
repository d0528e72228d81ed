/*
 * Registers bearer-token authentication as the default for authenticating, challenging and
 * everything else, with its options bound from the "SsoAuth" configuration section. For requests
 * under one of the given hub URLs, the token may also come from a query parameter, since browser
 * WebSocket and server-sent-event connections cannot set an Authorization header.
 */
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading.Tasks;
using IdentityServer4.AccessTokenValidation;
using Microsoft.AspNetCore.Authentication;
using Microsoft.AspNetCore.Authentication.JwtBearer;
using Microsoft.AspNetCore.Builder;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.Core.ApiController.SignalR.Extensions
{
    public static class ServiceCollectionExtensions
    {
        public static IServiceCollection AddPlatformAuthentication(this IServiceCollection services,
           IConfiguration configuration, IEnumerable<string> signalRKnownUrls,
           string accessTokenQueryParameter = "access_token",
           Action<AuthenticationBuilder>? configureAuthentication = null)
        {
            // A null or empty list fails at registration, because with no hub URLs no request
            // could ever take its token from the query string.
            if (signalRKnownUrls == null || !signalRKnownUrls.Any())
            {
                throw new ArgumentOutOfRangeException(nameof(signalRKnownUrls),
                    $"Parameter {nameof(signalRKnownUrls)} must be specified one or more signalR hub known urls.");
            }

            var authBuilder = services.AddAuthentication(o =>
            {
                o.DefaultChallengeScheme = "Bearer";

                o.DefaultScheme = "Bearer";

                o.DefaultAuthenticateScheme = "Bearer";
            });

            authBuilder.AddIdentityServerAuthentication("Bearer", (opt) =>
            {
                configuration.Bind("SsoAuth", opt);

                opt.JwtBearerEvents = new JwtBearerEvents()
                {
                    OnMessageReceived = context =>
                    {
                        var path = context.HttpContext.Request.Path;

                        // Matching is by whole path segments: with "/hubs/chat" known,
                        // "/hubs/chat/negotiate" matches but "/hubs/chatroom" does not. Non-hub
                        // requests leave Token unset, so the handler reads the Authorization
                        // header as usual.
                        if (!signalRKnownUrls.Any(r => path.StartsWithSegments(r)))
                        {
                            return Task.CompletedTask;
                        }

                        var accessToken = context.Request.Query[accessTokenQueryParameter];
                        // A missing or empty parameter also leaves Token unset and falls back to
                        // the header.
                        if (!string.IsNullOrEmpty(accessToken))
                        {
                            context.Token = accessToken;
                        }

                        return Task.CompletedTask;
                    }
                };
            });

            // Runs after "Bearer" is added, so callers can register further schemes on the same
            // builder.
            configureAuthentication?.Invoke(authBuilder);

            return services;
        }
    }
}
