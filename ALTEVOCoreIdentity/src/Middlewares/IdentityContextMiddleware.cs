/*
 * Middleware that fills the scoped context holders for each request before calling the next
 * component. It reuses an incoming trace id header or builds a trace context from the HttpContext.
 * An authenticated user yields security and localization contexts; an anonymous request gets an
 * empty security context and the request or thread UI culture. The trace id is echoed in a
 * response header. Holders are injected into Invoke because they are scoped, while the middleware
 * instance is constructed once.
 */
using ALTEVO.Core.Identity.Authentication;
using ALTEVO.Core.Identity.Contexts;
using Microsoft.AspNetCore.Http;
using Microsoft.AspNetCore.Localization;
using Microsoft.Extensions.Logging;
using Microsoft.Net.Http.Headers;
using System.Net.Http.Headers;

namespace ALTEVO.Core.Identity.Middlewares;

public class IdentityContextMiddleware
{
    public IdentityContextMiddleware(RequestDelegate next, ILogger<IdentityContextMiddleware> logger)
    {
        Next = next;
        Log = logger;
    }

    private RequestDelegate Next { get; }
    protected ILogger<IdentityContextMiddleware> Log { get; }

    // The method needs a special properties according to the middleware documentation.
    public async Task Invoke(HttpContext context,
        ScopedContextHolder<IRequestSecurityContext> securityContextHolder,
        ScopedContextHolder<ILocalizationContext> localizationContextHolder,
        ScopedContextHolder<ITraceContext> traceContextHolder)
    {
        // A missing header casts to null; several header values are joined into one
        // comma-separated string.
        var traceId = (string?)context.Request.Headers[TraceContext.TraceIdHeaderKey];

        if (traceId == null)
        {
            traceContextHolder.Context = new TraceContext(context);
        }
        else
        {
            traceContextHolder.Context = new TraceContext(traceId);
        }

        if (context.User != null && context.User.IsAuthenticated())
        {
            var authorizationHeader = (string?)context.Request.Headers[HeaderNames.Authorization];
            string? accessToken = null;

            if (authorizationHeader != null)
            {
                // Takes the part after the scheme, e.g. "abc" from "Bearer abc"; Parse throws
                // FormatException on a malformed header.
                accessToken = AuthenticationHeaderValue.Parse(authorizationHeader).Parameter;
            }

            securityContextHolder.Context = new RequestSecurityContext(context.User, accessToken);
            localizationContextHolder.Context = new LocalizationContext(context.User);
        }
        else
        {
            securityContextHolder.Context = new RequestSecurityContext(null, null);

            // Present only when request localization middleware ran earlier in the pipeline.
            var cultureProvider = context.Features.Get<IRequestCultureFeature>();

            //If culture provider is set, then localization was in request processed.
            if (cultureProvider != null)
            {
                //Localization will be spoken from request culture
                localizationContextHolder.Context = new LocalizationContext(cultureProvider.RequestCulture.UICulture.Name);
            }
            else
            {
                //Localization will be spoken from current UI culture
                localizationContextHolder.Context = new LocalizationContext(Thread.CurrentThread.CurrentUICulture.Name);
            }
        }

        // An already set response header is left untouched, so an earlier component's value wins.
        if (!context.Response.Headers.ContainsKey(TraceContext.TraceIdHeaderKey))
        {
            context.Response.Headers.Append(TraceContext.TraceIdHeaderKey, traceContextHolder.Context.TraceId);
        }

        await Next(context);
    }
}
