/*
 * Pulls tenant and user identifiers out of ASP.NET Core diagnostic events and writes them to the
 * current Activity's baggage and to the request's Application Insights telemetry. On the
 * request-start event it reads the bearer token's tid and sub claims; before each MVC action it
 * takes them from the IRuntimeContext resolved from the request services instead. Both paths write
 * baggage only when Activity.Current exists, so a request with no current activity gets no
 * baggage.
 */
using Microsoft.ApplicationInsights.DataContracts;
using Microsoft.AspNetCore.Http;
using Microsoft.AspNetCore.Mvc.Diagnostics;
using ALTEVO.Core.Identity;
using Microsoft.Extensions.DependencyInjection;
using System;
using System.Collections.Generic;
using System.Diagnostics;
using System.IdentityModel.Tokens.Jwt;
using System.Linq;

namespace ALTEVO.Core.Telemetry.Client.AspNetCore
{
    public class AltevoKeyValueObserver : IObserver<KeyValuePair<string, object>>
    {
        /// <summary>
        /// Keys used both for the Activity baggage entries and for the request telemetry
        /// properties.
        /// </summary>
        private const string TenantId = "altevo_tenant_id";
        private const string UserId = "altevo_user_id";

        public void OnNext(KeyValuePair<string, object> value)
        {
            switch (value.Key)
            {
                case "Microsoft.AspNetCore.Hosting.HttpRequestIn.Start":
                    // Only a DefaultHttpContext whose Authorization header is non-empty and starts
                    // with the case-sensitive "Bearer " prefix is handled, so a lowercase "bearer"
                    // scheme is skipped.
                    if (value.Value is DefaultHttpContext defaultHttpContext && 
                        defaultHttpContext.Request.Headers["Authorization"] is { } jwtHeaders &&
                        !string.IsNullOrEmpty(jwtHeaders) && 
                        jwtHeaders.ToString().StartsWith("Bearer ", StringComparison.Ordinal))
                    {
                        JwtSecurityTokenHandler jwtHandler = new JwtSecurityTokenHandler();
                        // Removes only the leading "Bearer " prefix.
                        string rawToken = jwtHeaders.ToString().Substring("Bearer ".Length);

                        // CanReadToken rejects strings that are not well-formed JWTs, so a
                        // malformed header is skipped instead of throwing from ReadJwtToken.
                        if (jwtHandler.CanReadToken(rawToken))
                        {
                            JwtSecurityToken jwtToken = jwtHandler.ReadJwtToken(rawToken);

                            // SingleOrDefault gives null when the claim is absent but throws if
                            // the token carries that claim more than once.
                            string tenantId = jwtToken.Claims.SingleOrDefault(s => s.Type == "tid")?.Value;
                            string useId = jwtToken.Claims.SingleOrDefault(s => s.Type == "sub")?.Value;

                            if (Activity.Current != null)
                            {
                                if (!string.IsNullOrEmpty(tenantId)) 
                                    Activity.Current.AddBaggage(TenantId, tenantId);
                                if (!string.IsNullOrEmpty(useId)) 
                                    Activity.Current.AddBaggage(UserId, useId);
                            }
                        }
                    }
                    break;

                case "Microsoft.AspNetCore.Mvc.BeforeAction":
                    if (value.Value is BeforeActionEventData eventEventData2 &&
                        eventEventData2.HttpContext is HttpContext context)
                    {
                        // Either lookup may give null, for example when no RequestTelemetry
                        // feature is set or IRuntimeContext is not registered; then nothing is
                        // written at all.
                        RequestTelemetry requestTelemetry = context.Features?.Get<RequestTelemetry>();
                        IRuntimeContext runtimeContext = context.RequestServices?.GetService<IRuntimeContext>();

                        if (requestTelemetry != null &&
                            requestTelemetry.Properties != null &&
                            runtimeContext != null)
                        {

                            // Solo per la telemetry
                            if (!requestTelemetry.Properties.ContainsKey(TenantId) &&
                                runtimeContext.Security.HasTenantContext)
                                requestTelemetry.Properties.Add(TenantId, runtimeContext.Security.TenantId);

                            // As with the tenant check, a value already present is kept, because
                            // Add would throw on a duplicate key.
                            if (!requestTelemetry.Properties.ContainsKey(UserId) &&
                                runtimeContext.Security.HasUserContext)
                                requestTelemetry.Properties.Add(UserId, runtimeContext.Security.UserId);

                            // Imposto il tenant e user corrente sul trace Activity.Current.Id che viene generato
                            // per la chiamata http
                            if (Activity.Current != null)
                            {
                                // Unlike the token path, these values come from the runtime
                                // security context and are written without an empty-string check.
                                if (runtimeContext.Security.HasTenantContext)
                                    Activity.Current.AddBaggage(TenantId, runtimeContext.Security.TenantId);
                                if (runtimeContext.Security.HasUserContext)
                                    Activity.Current.AddBaggage(UserId, runtimeContext.Security.UserId);
                            }
                        }
                    }
                    break;
            }
        }

        /// <summary>
        /// Completion and errors from the listener are ignored.
        /// </summary>
        public void OnCompleted() 
        {
        }

        public void OnError(Exception error) 
        {
        }
    }
}
