/*
 * Per-request middleware that fills three scoped holders (trace, security and localization) before
 * calling the next middleware, so later code in the same request scope can read them. The trace id
 * comes from a request header or is created from the context, and it is echoed in the response.
 * Authenticated users get a security context with their bearer token and a localization context
 * built from the user. Anonymous requests get an empty security context and a culture from the
 * request-culture feature or the thread. Authentication must run first, because context.User
 * decides which branch is taken.
 */
using System;
using ALTEVO.Core.Identity;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Logging;
using System.Threading.Tasks;
using ALTEVO.Core.Identity.Contexts;
using Microsoft.AspNetCore.Localization;

namespace ALTEVO.Core.ApiController.Middlewares
{
    /// <summary>
    /// Request user information parsing.
    /// </summary>
    public class IdentityContextMiddleware
    {
        public IdentityContextMiddleware(RequestDelegate next, ILogger<IdentityContextMiddleware> logger)
        {
            this.Next = next;
            this.Log = logger;
        }

        private RequestDelegate Next { get; }

        protected ILogger<IdentityContextMiddleware> Log { get; }

        /// <summary>
        /// The holders are Invoke parameters, so ASP.NET Core resolves them from the request's
        /// scope on each call, while the middleware instance itself is built once.
        /// </summary>
        public async Task Invoke(HttpContext context, ScopedContextHolder<IRequestSecurityContext> securityContextHolder, ScopedContextHolder<ILocalizationContext> localizationContextHolder, ScopedContextHolder<ITraceContext> traceContextHolder)
        {
            //Trace id
            string traceId = context.Request.Headers[TraceContext.TraceIdHeaderKey];
            // A missing header gives empty StringValues, which converts to null, so a new trace
            // context is built from the HttpContext.
            if (traceId == null)
            {
                traceContextHolder.Context = new TraceContext(context);
            }
            else
            {
                traceContextHolder.Context = new TraceContext(traceId);
            }

            // Skip unauth
            if (context.User != null && context.User.Identity.IsAuthenticated)
            {
                string authHeader = context.Request.Headers.Authorization;
                string accessToken = null;
                // Parse throws FormatException on a malformed header, which fails the request. The
                // scheme is not checked: "Bearer abc" gives "abc", and so does "Basic abc".
                if (authHeader != null){

                    // System.Net.Http.Headers.AuthenticationHeaderValue
                    var headerValue = System.Net.Http.Headers.AuthenticationHeaderValue.Parse(authHeader);
                    accessToken = headerValue.Parameter;
                }

                // Logged in user
                securityContextHolder.Context = new RequestSecurityContext(context.User, accessToken);
                localizationContextHolder.Context = new LocalizationContext(context.User);

            }
            else
            {
                // Unauthenticated access
                securityContextHolder.Context = new RequestSecurityContext(null);

                // The feature exists only when request localization middleware has run earlier;
                // its UI culture name, such as "en-US", is used.
                var cultureProvider = context.Features.Get<IRequestCultureFeature>();
                if (cultureProvider != null) {
                    localizationContextHolder.Context = new LocalizationContext(cultureProvider.RequestCulture.UICulture.Name);
                } else {
                    localizationContextHolder.Context = new LocalizationContext(System.Threading.Thread.CurrentThread.CurrentUICulture.Name);
                }

                
            }

            // Return TraceId in response header
            if (!context.Response.Headers.ContainsKey(TraceContext.TraceIdHeaderKey))
            {
                context.Response.Headers.Add(TraceContext.TraceIdHeaderKey, traceContextHolder.Context.TraceId);
            }

            await Next.Invoke(context);
        }
    }
}
