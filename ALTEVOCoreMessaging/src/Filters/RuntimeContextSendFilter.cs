/*
 * Writes the current scope's user, trace id and a fresh security code as headers on outgoing
 * messages, in the form RuntimeContextConsumeFilter reads back. Send leaves a message untouched if
 * it already carries a user-claim header, and skips one that has no DI scope. Otherwise
 * SetRuntimeContextAsync resolves IRuntimeContext and IMessagingSecurityService from the scope.
 * SetUserIdentityHeaders puts each known claim type's first value in its own prefixed header, and
 * packs every other non-ignored claim, plus any further values of known types, into one JSON
 * header.
 */
using ALTEVO.Core.Identity;
using MassTransit;
using Microsoft.Extensions.DependencyInjection;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Claims;
using System.Text.Json;
using System.Threading.Tasks;
using ALTEVO.Core.Serialization.Configuration;

namespace ALTEVO.Core.Messaging.Filters
{
    public class RuntimeContextSendFilter : IFilter<SendContext>
    {
        /// <summary>
        /// These claim types are never forwarded, in either header form; matching ignores case.
        /// </summary>
        private static readonly string[] ClaimTypesIgnored = new[]{"nfb",
            "exp",
            "aud",
            "auth_time",
            "scope",
            "amr"};

        /// <summary>
        /// Each of these types gets its own prefixed header that holds only its first value.
        /// </summary>
        private static readonly string[] KnownClaimTypes = new string[] {
            Identity.KnownClaimTypes.UserId,
            Identity.KnownClaimTypes.TenantId,
            Identity.KnownClaimTypes.OrganizationCodes,
            Identity.KnownClaimTypes.Locale,
            Identity.KnownClaimTypes.ClientId,
            "iss",
            "role",
            Identity.KnownClaimTypes.PersonId
            };

        public void Probe(ProbeContext context)
        {
            context.CreateFilterScope("RuntimeContextSendFilter");
        }

        public async Task Send(SendContext context, IPipe<SendContext> next)
        {
            // Headers set earlier, for example through SetIdentity on a request, take precedence
            // over the ambient context; in that case this filter adds no trace id or security code
            // either.
            if (context.Headers.Any(r => r.Key.StartsWith(RuntimeContextConsumeFilter.ClaimUserHeaderPrefixKey)))
            {
                await next.Send(context);
                return; // RuntimeContext must not be overriden!
            }

            if (!context.TryGetPayload(out IServiceScope scope))
            {
                await next.Send(context);
                return;
            }

            await SetRuntimeContextAsync(context, scope.ServiceProvider);

            await next.Send(context);
        }

        /// <summary>
        /// GetService returns null for an unregistered service, and the overload below then skips
        /// each part that needs the missing one.
        /// </summary>
        internal static async Task SetRuntimeContextAsync(SendContext context, IServiceProvider serviceProvider)
        {
            IRuntimeContext runtimeContext = serviceProvider.GetService<IRuntimeContext>();
            IMessagingSecurityService messagingSecurityService = serviceProvider.GetService<IMessagingSecurityService>();

            await SetRuntimeContextAsync(context, runtimeContext, messagingSecurityService);
        }

        internal static async Task SetRuntimeContextAsync(SendContext context,
                                                          IRuntimeContext runtimeContext,
                                                          IMessagingSecurityService messagingSecurityService)
        {

            // User headers are written only when a security service exists, which matches the
            // consumer: it stores the user only together with a security code.
            if (runtimeContext is not null &&
                messagingSecurityService is not null &&
                runtimeContext.Security?.User is not null)
            {
                SetUserIdentityHeaders(context.Headers, runtimeContext.Security.User);
            }

            if (runtimeContext?.Trace?.TraceId is not null)
            {
                context.Headers.Set(RuntimeContextConsumeFilter.TraceIdHeaderKey, runtimeContext.Trace.TraceId);
            }

            // A new code is generated on every send, whether or not a user was written.
            if (messagingSecurityService is not null)
            {
                context.Headers.Set(RuntimeContextConsumeFilter.MessageSecurityCodeHeaderKey, await messagingSecurityService.CreateSignatureAsync(context));
            }
        }

        internal static void SetUserIdentityHeaders(SendHeaders headers, System.Security.Claims.ClaimsPrincipal user) {
            foreach (var claimType in KnownClaimTypes) {
                AddClaim(headers, user, claimType);
            }

            // Starts from every claim type on the user except the ignored ones; repeats are
            // removed further down.
            var anotherClaimsTypes = user.Claims.Select(r => r.Type)
                                                .Where(r => !ClaimTypesIgnored.Contains(r, StringComparer.OrdinalIgnoreCase));

            // A known type's header holds one value, so a known type with further values also goes
            // to the extended list; the consumer drops the repeat of the header's first value.
            anotherClaimsTypes = anotherClaimsTypes.Where(r => !KnownClaimTypes.Contains(r, StringComparer.OrdinalIgnoreCase) || user.FindAll(r).Skip(1).Any());

            // Example: with claims role=a, role=b, dept=x and exp=1, the headers get
            // X-UserClaim-role=a, exp is dropped, and the extended types are role and dept;
            // Distinct keeps the first spelling among types that differ only in case.
            var extraClaimTypes = anotherClaimsTypes.Distinct(StringComparer.OrdinalIgnoreCase).ToArray();
            AddExtendedClaim(headers, user, extraClaimTypes);
        }

        /// <summary>
        /// The header is always set, holding [] when there are no extra types; pairs keep the order
        /// of the types and then each type's claim order.
        /// </summary>
        static void AddExtendedClaim(SendHeaders headers, System.Security.Claims.ClaimsPrincipal user, string[] claimTypes)
        {
            var claims = new List<KeyValuePair<string,string>>();

            foreach (var claimType in claimTypes)
            {
                foreach (var claim in user.FindAll(claimType))
                {
                    var claimValue = claim?.Value;
                    if (claim is not null && claim.Value is not null)
                        claims.Add(new (claimType, claimValue));
                }
            }

            var jsonSerializerConfigaration = new JsonSerializationConfiguration();
            string customClaimsjson = System.Text.Json.JsonSerializer.Serialize(claims, jsonSerializerConfigaration.GetDefaultJsonSerializerOptions());

            headers.Set(RuntimeContextConsumeFilter.ClaimExtendedUserHeaderKey, customClaimsjson);

        }

        /// <summary>
        /// Only the first claim of the type is written, under the same prefix the consumer strips;
        /// nothing is set when the user lacks the type.
        /// </summary>
        static void AddClaim(SendHeaders headers, ClaimsPrincipal user, string claimType)
        {
            var claim = user.FindFirst(claimType);
            var claimValue = claim?.Value;
            if (claim is not null && claim.Value is not null) 
                headers.Set($"X-UserClaim-{claimType}", claimValue);
        }
    }
}
