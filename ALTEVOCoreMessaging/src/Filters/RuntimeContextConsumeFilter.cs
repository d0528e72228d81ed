/*
 * Restores the sender's identity, trace id and culture for a consumed message from its headers,
 * inside the message's DI scope. Send walks each header once: each prefixed header becomes one
 * claim, the extended header's JSON list adds more claims, the security-code header is decoded
 * through IMessagingSecurityService, and the trace header fills the scoped trace holder. If any
 * claim was found, it builds a QueueAuth identity and stores it with the code in
 * IdentityUserHolder, but only when a code was decoded. It then sets the thread culture and the
 * scoped localization context before passing the message on.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Contexts;
using MassTransit;
using Microsoft.Extensions.DependencyInjection;
using System;
using System.Collections.Generic;
using System.Security.Claims;
using System.Threading.Tasks;
using System.Text.Json;
using ALTEVO.Core.Serialization.Configuration;
using System.Linq;
using System.Globalization;

namespace ALTEVO.Core.Messaging.Filters
{
    public class RuntimeContextConsumeFilter : IFilter<ConsumeContext>
    {
        public const string ClaimUserHeaderPrefixKey = "X-UserClaim-";
        internal const string ClaimExtendedUserHeaderKey = "X-UserClaimsExtended";
        internal const string MessageSecurityCodeHeaderKey = "X-MessageSecurityCode";
        internal const string TraceIdHeaderKey = "x-trace-id";
        private const string AuthType = "QueueAuth";
        /// <summary>
        /// Cached so each prefixed key can be cut down to its claim type; for example,
        /// X-UserClaim-role yields the claim type role.
        /// </summary>
        private static readonly int ClaimUserHeaderPrefixKeyLength = ClaimUserHeaderPrefixKey.Length;

        public void Probe(ProbeContext context)
        {
            context.CreateFilterScope("RuntimeContextConsumeFilter");
        }

        public async Task Send(ConsumeContext context, IPipe<ConsumeContext> next)
        {
            // Without a DI scope payload none of the scoped holders can be resolved, so the
            // message passes through unchanged.
            if (!context.TryGetPayload(out IServiceScope scope))
            {
                await next.Send(context);
                return;
            }

            var traceContextHolder = scope.ServiceProvider.GetRequiredService<ScopedContextHolder<ITraceContext>>();

            var securityService = scope.ServiceProvider.GetRequiredService<IMessagingSecurityService>();

            var headers = context.Headers;
            var claims = new ClaimsHelper();

            string messageSecurityCode = null;

            foreach (var header in headers)
            {
                // The ordinal match is case-sensitive, so a header whose prefix differs only in
                // case is not read as a claim.
                if (header.Key.StartsWith(ClaimUserHeaderPrefixKey, StringComparison.Ordinal))
                {
                    var headerRawValue = header.Value?.ToString();
                    if (headerRawValue is null) continue;
               
                    claims.AddClaim(new Claim(header.Key.Substring(ClaimUserHeaderPrefixKeyLength), headerRawValue));
                }

                // A prefixed claim key never equals any case label below, because the extended key
                // has an s where the prefix has a dash, so each header takes at most one path.
                switch (header.Key)
                {
                    // The value is a JSON array of key/value pairs, one per claim, so one type can
                    // appear several times; malformed JSON makes Deserialize throw and the message
                    // is not passed on.
                    case ClaimExtendedUserHeaderKey when header.Value is not null && header.Value.ToString() is string customClaimsJson:
                    {
                        System.Text.Json.JsonSerializerOptions jsonSerializerOptions = new JsonSerializationConfiguration()
                                                                                    .GetDefaultJsonSerializerOptions();

                        var extendedClaims = 
                            JsonSerializer.Deserialize<List<KeyValuePair<string,string>>>(customClaimsJson, jsonSerializerOptions);

                        // This continue moves on to the next header, so a JSON null adds no
                        // claims.
                        if (extendedClaims is null) continue;

                        foreach (var extClaim in extendedClaims)
                        {
                            claims.AddClaim(new Claim(extClaim.Key, extClaim.Value));
                        }

                        break;
                    }
                    // Only a non-empty string value is decoded; the result is kept until the
                    // claims are stored below.
                    case MessageSecurityCodeHeaderKey when header.Value is string encodedCode:
                    {
                        if (!string.IsNullOrEmpty(encodedCode)) 
                            messageSecurityCode = await securityService.CheckSignatureAndGetCodeAsync(context, encodedCode);
                        break;
                    }
                    // Only a string value replaces the scoped trace context; any other value
                    // leaves it as it was.
                    case TraceIdHeaderKey when header.Value is string traceId:
                    {
                        traceContextHolder.Context = new TraceContext(traceId);
                        break;
                    }
                }
            }

            // With no claims, the identity, culture and localization are left untouched, even if a
            // security code or trace id was read.
            if (claims.Claims.Any())
            {
                // The request-locale claim wins over the locale claim, and the default applies
                // when both are missing, so every message with claims ends up with a culture.
                var languageCode = claims.FindClaimValue(KnownClaimTypes.RequestLocale) ??
                                   claims.FindClaimValue(KnownClaimTypes.Locale) ??
                                   LocalizationContext.DefaultLanguageCode;

                // A non-empty authentication type makes the identity's IsAuthenticated true, which
                // is what the consumer base classes read.
                var claimsIdentity = new ClaimsIdentity(claims.Claims, AuthType);



                var userHolder = scope.ServiceProvider.GetRequiredService<IdentityUserHolder>();
                // The user reaches the scope only together with a decoded code; claims that arrive
                // without a code leave the holder empty.
                if (messageSecurityCode is not null) userHolder.SetSecurityContextAndMessageCode(new ClaimsPrincipal(claimsIdentity), messageSecurityCode);

                // An unknown culture name makes the CultureInfo constructor throw; both cultures
                // apply to the current async flow for later pipe stages.
                CultureInfo.CurrentCulture = new CultureInfo(languageCode);
                CultureInfo.CurrentUICulture = new CultureInfo(languageCode);

                var localizationContextHolder = scope.ServiceProvider.GetRequiredService<ScopedContextHolder<ILocalizationContext>>();
                localizationContextHolder.Context = new LocalizationContext(languageCode);
            }

            // Every path that does not throw reaches next.Send exactly once, so the filter itself
            // never drops a message.
            await next.Send(context);
        }
    }
}
