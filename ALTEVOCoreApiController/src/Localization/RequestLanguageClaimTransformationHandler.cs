/*
 * A claims transformation step that adds a request-locale claim when the request has an
 * Accept-Language header and the principal lacks that claim. The header only gates the step; the
 * claim value comes from CurrentUICulture at the time the transformation runs. Every path returns
 * the same principal instance, changed in place or not at all.
 */
using System.Linq;
using System.Security;
using System.Threading.Tasks;
using ALTEVO.Core.Identity;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Logging;
using Microsoft.Net.Http.Headers;
using System.Globalization;
using System.Security.Claims;

namespace ALTEVO.Core.ApiController.Localization
{
    /// <summary>
    /// Final sets locale to user context if not set in identity provider
    /// </summary>
    public class RequestLanguageClaimTransformationHandler : IClaimsTransformationHandler
    {
        public RequestLanguageClaimTransformationHandler(IHttpContextAccessor httpContextAccessor, ILogger<RequestLanguageClaimTransformationHandler> logger)
        {
            this.Log = logger;
            this.HttpContextAccessor = httpContextAccessor;
        }

        protected ILogger Log { get; }

        protected IHttpContextAccessor HttpContextAccessor { get; }

        public Task<ClaimsPrincipal> HandleTransformation(ClaimsPrincipal principal)
        {

            // Outside a request (no HttpContext) or without the header, the principal is returned
            // unchanged.
            if (HttpContextAccessor.HttpContext == null || HttpContextAccessor.HttpContext.Request.Headers.ContainsKey(HeaderNames.AcceptLanguage) == false)
            {
                return Task.FromResult(principal);
            }

            // a ClaimsTransformationHandler might already have set this claim...
            var existing = principal.FindFirst(KnownClaimTypes.RequestLocale);
            // A claim set earlier wins, and this check also stops duplicate claims if the
            // transformation runs more than once.
            if (existing != null)
            {
                return Task.FromResult(principal);
            }

            // ClaimsPrincipal.Identity should alway be an actual instance of ClaimsIdentity
            var claimsIdentity = principal.Identity as ClaimsIdentity;
            if (claimsIdentity != null)
            {
                // If CurrentUICulture is de-DE, the claim value becomes "de-DE".
                string ct = CultureInfo.CurrentUICulture.Name;
                Log.LogDebug("Language detected from HTTP header " + HeaderNames.AcceptLanguage + ": " + ct);
                claimsIdentity.AddClaim(new Claim(KnownClaimTypes.RequestLocale, ct));
                return Task.FromResult(principal);
            }
            else
            {
                // Identities that are not ClaimsIdentity can't take claims, so only a log line is
                // written.
                Log.LogInformation("Unsupported principal identity: " + principal.Identity.GetType().FullName + ". Language from request can't be set into ClaimsPrincipal.");
                return Task.FromResult(principal);
            }
        }
    }
}
