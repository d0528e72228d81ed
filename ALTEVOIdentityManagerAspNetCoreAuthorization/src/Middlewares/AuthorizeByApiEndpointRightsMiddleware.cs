/*
 * Checks each authenticated request that carries an Authorization header against a rights object
 * derived from the controller and action it is routed to. Per-endpoint facts (metadata presence,
 * anonymity, action descriptor, ApiAuthorize settings, rights object code) are computed on first
 * use and kept in the memory cache under an endpoint-specific key. When the authorization service
 * throws UnauthorizedAccessException, the configured strict mode decides the outcome: either the
 * failure is only logged and the request continues, or it is logged and the exception leaves the
 * middleware, so later components never run.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.AspNetCore.Authorization;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using Microsoft.AspNetCore.Authorization;
using Microsoft.AspNetCore.Http;
using Microsoft.AspNetCore.Mvc.Controllers;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Microsoft.Extensions.Primitives;
using Microsoft.Net.Http.Headers;
using System;
using System.Globalization;
using System.IO;
using System.Linq;
using System.Security.Claims;
using System.Text.Json;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.AspNetCore.Authorization.Middlewares;

public class AuthorizeByApiEndpointRightsMiddleware
{
    /// <summary>
    /// Used for actions without an ApiAuthorize attribute: checking enabled, ReadOnly default
    /// level, no access-level parameter. A controller action without the attribute is therefore
    /// still checked.
    /// </summary>
    static readonly ApiAuthorizeAttribute DefaultBehavior = new ApiAuthorizeAttribute();

    public AuthorizeByApiEndpointRightsMiddleware(
        RequestDelegate next,
        ILogger<AuthorizeByApiEndpointRightsMiddleware> logger,
        IMemoryCache cache
        )
    {
        Next = next;
        Logger = logger;
        Cache = cache;
    }

    private RequestDelegate Next { get; }

    public ILogger<AuthorizeByApiEndpointRightsMiddleware> Logger { get; }
    protected IMemoryCache Cache { get; }

    /// <summary>
    /// Options, authorization service and runtime context are Invoke parameters, so ASP.NET Core
    /// resolves them from the request's services on each call instead of once at construction.
    /// </summary>
    public async Task Invoke(HttpContext context, IOptions<AuthorizationServiceOptions> options, IPlatformAuthorizationService authService, IRuntimeContext runtimeContext)
    {
        // Each early exit hands the request on unchanged: unauthenticated callers, requests
        // without an Authorization header and requests with no routed endpoint are not checked
        // here.
        if (!context.User.IsAuthenticated())
        {
            await this.Next(context);
            return;
        }

        HttpRequest httpRequest = context.Request;
        if (httpRequest == null)
        {
            await this.Next(context);
            return;
        }

        string headerValue = httpRequest.Headers[HeaderNames.Authorization];
        if (string.IsNullOrEmpty(headerValue))
        {
            await this.Next(context);
            return;
        }

        Endpoint endpoint = context.GetEndpoint();
        if (endpoint == null)
        {
            await this.Next(context);
            return;
        }

        // Endpoints sharing a DisplayName share one entry; the prefix keeps these keys apart from
        // other keys in the cache.
        string endpointCacheKey = $"AuthorizeByApiEndpointRightsMiddleware_{endpoint.DisplayName}";

        // The lookup and Set are not atomic, so simultaneous first requests may each build the
        // entry; the content depends only on the endpoint, so the last Set stores the same values.
        if (!Cache.TryGetValue<EndpointCacheItem>(endpointCacheKey, out EndpointCacheItem endpointCacheItem))
        {
            endpointCacheItem = new EndpointCacheItem()
            {
                HasMetadata = endpoint != null && endpoint.Metadata != null,
                IsAnonymous = endpoint != null && IsAnonymousEndpoint(endpoint)
            };

            // Only MVC controller actions carry a ControllerActionDescriptor; other endpoints lack
            // it and are passed through by the check below.
            ControllerActionDescriptor descriptor = endpoint.Metadata.GetMetadata<ControllerActionDescriptor>();
            endpointCacheItem.HasDescriptor = descriptor != null;

            if (endpointCacheItem.HasDescriptor)
            {
                endpointCacheItem.AuthorizationBehavior = GetAuthorizationBehavior(descriptor);
                // Uses the short class and method names, e.g. OrdersController.Get gives
                // "RestAPI-OrdersController-Get"; overloads and same-named controllers in
                // different namespaces yield the same code.
                endpointCacheItem.ExpectedRightsObjectCode = $"RestAPI-{descriptor.ControllerTypeInfo.Name}-{descriptor.MethodInfo.Name}";
            }
            else
            {
                endpointCacheItem.AuthorizationBehavior = DefaultBehavior;
            }
            // Stored without expiration options, so the entry is reused until the cache evicts it.
            Cache.Set(endpointCacheKey, endpointCacheItem);
        }

        // Only requests to a controller action that has metadata, is not classed as anonymous and
        // has ApiAuthorize enabled reach the rights check.
        if (!endpointCacheItem.HasMetadata || endpointCacheItem.IsAnonymous || !endpointCacheItem.HasDescriptor || !endpointCacheItem.AuthorizationBehavior.EnableApiAuthorize)
        {
            await Next(context);
            return;
        }

        // Stays ReadOnly unless the behavior names a query parameter;
        // DefaultAuthorizationAccessLevel applies only when that parameter is named but missing
        // from the query.
        DataAccessLevel accessLevel = DataAccessLevel.ReadOnly;

        if (endpointCacheItem.AuthorizationBehavior.DataAccessLevelParameterName != null)
        {
            if (context.Request.Query.TryGetValue(endpointCacheItem.AuthorizationBehavior.DataAccessLevelParameterName, out StringValues accessLevelValues))
            {
                // Case is ignored and only the first value is used; a non-numeric value matching
                // no member name makes Enum.Parse throw, ending the request with that exception.
                accessLevel = (DataAccessLevel)Enum.Parse(typeof(DataAccessLevel), accessLevelValues.First(), true);
            }
            else
            {
                accessLevel = endpointCacheItem.AuthorizationBehavior.DefaultAuthorizationAccessLevel;
            }
        }

        // Any mode other than the three handled ones throws NotSupportedException for every
        // checked request.
        switch (options.Value.ServiceRoleStrictMode)
        {
            case ServiceAuthorizationStrictMode.Warning:
            case ServiceAuthorizationStrictMode.WarningWithCustomAuthLog:
                // Both warning modes let the request continue after a failed check; they differ
                // only in whether WriteUnauthorizedLog also appends to the daily file.
                await this.AuthorizeWithWarningOnlyAsync(authService, context, options.Value, options.Value.ApplicationCode, endpointCacheItem, runtimeContext, accessLevel);
                break;

            case ServiceAuthorizationStrictMode.Exception:
                // A failed check rethrows here, so Next below is not reached.
                await this.AuthorizeAsync(authService, context, options.Value, options.Value.ApplicationCode, endpointCacheItem, runtimeContext, accessLevel);
                break;

            default:
                throw new NotSupportedException();
        }

        await Next(context);
    }

    /// <summary>
    /// The method-level attribute wins over the controller-level one. Both lookups pass inherit
    /// false, so attributes on base controllers or overridden base methods are not seen.
    /// </summary>
    private ApiAuthorizeAttribute GetAuthorizationBehavior(ControllerActionDescriptor descriptor)
    {
        ApiAuthorizeAttribute[] attribute = (ApiAuthorizeAttribute[])descriptor.MethodInfo.GetCustomAttributes(typeof(ApiAuthorizeAttribute), false);
        if (attribute.Length == 0)
        {
            attribute = (ApiAuthorizeAttribute[])descriptor.ControllerTypeInfo.GetCustomAttributes(typeof(ApiAuthorizeAttribute), false);
        }

        // With AllowMultiple false the array holds zero or one element; zero falls back to
        // DefaultBehavior.
        if (attribute.Length == 1)
        {
            return attribute[0];
        }
        else
        {
            return DefaultBehavior;
        }
    }

    /// <summary>
    /// Scans metadata in order, remembering the latest positions of IAllowAnonymous and
    /// IAuthorizeData, and stops once both have been seen.
    /// </summary>
    private static bool IsAnonymousEndpoint(Endpoint endpoint)
    {
        int? authAllowData = null;
        int? authData = null;

        for (int i = 0; i < endpoint.Metadata.Count; i++)
        {
            if (endpoint.Metadata[i] is IAllowAnonymous)
            {
                authAllowData = i;
            }
            else if (endpoint.Metadata[i] is IAuthorizeData)
            {
                authData = i;
            }

            if (authData.HasValue && authAllowData.HasValue)
            {
                break;
            }
        }

        // True when neither marker exists, or when both exist and the authorize data comes first.
        // For example, IAuthorizeData at 0 and IAllowAnonymous at 3 gives 0 < 3, so anonymous;
        // IAllowAnonymous at 1 and IAuthorizeData at 4 is not anonymous.
        return (!authData.HasValue && !authAllowData.HasValue) || (authData.HasValue && authAllowData.HasValue && authData.Value < authAllowData.Value);
    }

    /// <summary>
    /// The requirement uses the application code, the APICall permission and the endpoint's rights
    /// object code. The check passes when the service returns without throwing.
    /// </summary>
    private async Task AuthorizeAsync(IPlatformAuthorizationService authService, HttpContext context, AuthorizationServiceOptions options, string applicationCode, EndpointCacheItem endpointCacheItem, IRuntimeContext runtimeContext, DataAccessLevel accessLevel)
    {
        RightObjectAuthorizationRequirement requirement = new RightObjectAuthorizationRequirement()
        {
            ApplicationCode = applicationCode,
            Permission = Permission.APICall,
            RightObjectCode = endpointCacheItem.ExpectedRightsObjectCode,
        };
        try
        {
            await authService.AuthorizeAsync(requirement);
        }
        catch (UnauthorizedAccessException ex)
        {
            // Only UnauthorizedAccessException is logged before being rethrown; other exceptions
            // from the service pass through without this log.
            await WriteUnauthorizedLog(context, options, applicationCode, endpointCacheItem.ExpectedRightsObjectCode, runtimeContext, ex.Message);
            throw;
        }
    }

    private async Task AuthorizeWithWarningOnlyAsync(IPlatformAuthorizationService authService, HttpContext context, AuthorizationServiceOptions options, string applicationCode, EndpointCacheItem endpointCacheItem, IRuntimeContext runtimeContext, DataAccessLevel accessLevel)
    {
        try
        {
            // Swallowing the rethrown UnauthorizedAccessException lets Invoke go on to Next;
            // AuthorizeAsync has already recorded the failure.
            await this.AuthorizeAsync(authService, context, options, applicationCode, endpointCacheItem, runtimeContext, accessLevel);
        }
        catch (System.UnauthorizedAccessException)
        {
        }
    }

    /// <summary>
    /// Always writes a logger warning; the file append happens only in WarningWithCustomAuthLog
    /// mode.
    /// </summary>
    private async Task WriteUnauthorizedLog(HttpContext context, AuthorizationServiceOptions options, string applicationCode, string expectedRightsObjectCode, IRuntimeContext runtimeContext, string reason)
    {
        // Tokens in a user context are identified by user id, others by client id.
        string subjectId = context.User.IsUserContext() ? context.User.GetUserId() : context.User.GetClientId();
        // One tab-separated line: an invariant-culture sortable UTC timestamp, then key:value
        // fields.
        string msg = $"[UNAUTHORIZED] {DateTime.UtcNow.ToString("s", CultureInfo.InvariantCulture)}\tAppCode:{applicationCode}\tRightsObjectCode:{expectedRightsObjectCode}\tUserOrClient:{subjectId}\tPath:{context.Request.Path}\tTraceId:{runtimeContext.Trace.TraceId}\tReason:{reason}";

        Logger.LogWarning(msg);
        if (options.ServiceRoleStrictMode != ServiceAuthorizationStrictMode.WarningWithCustomAuthLog)
        {
            return;
        }

        // Write log for monitoring unauthorized operations.
        string authLog = Path.Combine(options.AuthorizeErrorLogPath, "auth-" + DateTime.UtcNow.ToString("yyyy-MM-dd") + ".log");
        // authLog names one file per UTC day under AuthorizeErrorLogPath.
        bool logSuccess = false;
        int attempt = 0;
        int maxAttempt = 3;

        // Retries immediately, without delay, up to three times and only on IOException. After
        // three failures the line is dropped with debug messages; other exceptions propagate.
        do
        {
            attempt++;

            // try-catch to prevent exception due to I/O operation, e.g. the log file is already open with write permission.
            try
            {
                await File.AppendAllLinesAsync(authLog, new[] { msg });
                logSuccess = true;
            }
            catch (IOException ex)
            {
                this.Logger.LogDebug($"{authLog} has been blocked from adding new logs. {ex.Message}");
            }
        } while (attempt < maxAttempt && !logSuccess);
    }

    /// <summary>
    /// Per-endpoint result of the first request, reused by later requests to an endpoint with the
    /// same DisplayName.
    /// </summary>
    private class EndpointCacheItem
    {
        public bool HasMetadata { get; set; }
        public bool IsAnonymous { get; set; }

        public bool HasDescriptor { get; set; }
        public ApiAuthorizeAttribute AuthorizationBehavior { get; set; }
        public string ExpectedRightsObjectCode { get; set; }
    }
}
