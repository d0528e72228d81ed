/*
 * Calls the SSO authority through one HttpClient whose base address is the configured authority
 * with a trailing slash. ImpersonateAsync posts a token request carrying the origin bearer token
 * and, for tenant targets, tenant and organization parameters, then builds an impersonation
 * context from the claims of the returned access token. AuthorizeRequestOrganizationAsync forwards
 * the incoming Authorization header and filters the authority's organization list against the
 * requested ones. Both methods set the authorization header on the shared client before each call.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authentication;
using ALTEVO.Core.Identity.Contexts;
using ALTEVO.Core.Identity.Options;
using IdentityModel.Client;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using System.IdentityModel.Tokens.Jwt;
using System.Net.Http.Headers;
using System.Security.Claims;
using System.Text;

namespace ALTEVO.Core.ApiController.Authentication;

public class IdentityService : IIdentityService, IIdentityOrganizationService
{
    public IdentityService(IOptions<SsoAuthOptions> options)
    {
        Options = options.Value;
        // An authority is required because it becomes the base address for every relative call
        // below.
        if (string.IsNullOrEmpty(Options.Authority))
        {
            var errMsg = $"Invalid options {nameof(SsoAuthOptions.DefaultSectionName)}. Authority url can't be null or empty.";
            throw new ArgumentNullException(errMsg);
        }

        Client = new HttpClient();
        Client.BaseAddress = new Uri(Options.Authority);
        // Relative paths resolve against the base address, so without the trailing slash an
        // authority ending in a path segment would lose that segment when "api/v1/..." is
        // appended.
        if (Options.Authority?.ToString().EndsWith("/") == false)
        {
            Client.BaseAddress = new Uri(Options.Authority.ToString() + "/");
        }
    }

    public SsoAuthOptions Options { get; }
    public HttpClient Client { get; }

    public async Task<IImpersonationContext> ImpersonateAsync(ImpersonationRequest impersonationRequest, CancellationToken ct)
    {
        var originAccessToken = impersonationRequest?.OriginRuntimeContext?.Security?.AccessToken;
        if (originAccessToken is null)
        {
            throw new InvalidOperationException("Impersonation can be only from authorized request. Missing access token.");
        }

        var originAuthType = impersonationRequest?.OriginRuntimeContext?.Security?.User?.Identity?.AuthenticationType;
        if (originAuthType is null)
        {
            throw new InvalidOperationException("Impersonation can be only from authorized request. Missing valid authentication type");
        }

        // These are default headers of the shared client, so they remain set for later calls
        // through this instance until they are overwritten.
        Client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", originAccessToken);
        Client.DefaultRequestHeaders.AcceptLanguage.Clear();
        // Accept-Language is cleared first so that only the origin context's language code is
        // sent.
        Client.DefaultRequestHeaders.AcceptLanguage.Add(new StringWithQualityHeaderValue(impersonationRequest.OriginRuntimeContext.Localization.LanguageCode));

        TokenRequest requestBody = new TokenRequest();

        // pridame tenantId, org_ids, org_keys do parametru v pripade ze se jedna o impersonation do TenantContextu
        if (impersonationRequest.TargetIdentity.IsTenantContext())
        {
            // The tenant id is always added for a tenant target, while organization ids and codes
            // are added independently and only when their raw value is not null.
            requestBody.Parameters.Add(KnownClaimTypes.TenantId, impersonationRequest.TargetIdentity.GetTenantId());
            var orgs = impersonationRequest.TargetIdentity.GetRawSelectedOrganizations();
            if (orgs != null)
            {
                requestBody.Parameters.Add(KnownClaimTypes.OrganizationIds, orgs);
            }

            orgs = impersonationRequest.TargetIdentity.GetRawSelectedOrganizationsCodes();
            if (orgs != null)
            {
                requestBody.Parameters.Add(KnownClaimTypes.OrganizationCodes, orgs);
            }
        }

        var content = new StringContent(JsonConvert.SerializeObject(requestBody), Encoding.UTF8, "application/json");
        var responseMessage = await Client.PostAsync("api/v1/tokens/impersonation", content, ct);

        // A non-success status throws HttpRequestException to the caller.
        responseMessage.EnsureSuccessStatusCode();

        string responseContent = await responseMessage.Content.ReadAsStringAsync();
        var responseBody = JObject.Parse(responseContent);
        string accessToken = responseBody.Value<string>("access_token");
        // The JwtSecurityToken constructor only decodes the token, and its claims are copied into
        // the new identity.
        var token = new JwtSecurityToken(accessToken);

        //tvorba ClaimsPrincipal identity, ve které se použije převzatý scheme z origin contextu. Pokud by byl scheme s originu null a předával se pouze token, došli bychom k chybě
        var claimsIdentity = new ClaimsIdentity(token.Claims, originAuthType);

        var claimsPrincipal = new ClaimsPrincipal(claimsIdentity);

        // The returned context keeps the origin runtime context, reuses the origin trace id and
        // derives localization from the impersonated user.
        var securityContext = new RequestSecurityContext(claimsPrincipal, null);
        var traceContext = new TraceContext(impersonationRequest.OriginRuntimeContext.Trace.TraceId);
        var localizationContext = new LocalizationContext(securityContext.User);

        return new ImpersonationContext(impersonationRequest.OriginRuntimeContext, accessToken, "Bearer", securityContext, traceContext, localizationContext);
    }

    /// <summary>
    /// Returns the authority's organizations that match at least one requirement, where a null Id
    /// or Code in a requirement matches any value. Items come from the server's list, so the result
    /// count can differ from the requirement count. HttpRequestException from a failed status is
    /// caught by RequestOrganizationClaimTransformationHandler.
    /// </summary>
    public async Task<List<OrganizationAuthorizationRequirement>> AuthorizeRequestOrganizationAsync(HttpContext httpContext, List<OrganizationAuthorizationRequirement> requirements, CancellationToken ct)
    {
        // The incoming Authorization header is reused as is, so the authority sees the same
        // credentials as the current request.
        var authHeader = AuthenticationHeaderValue.Parse(httpContext.Request.Headers.Authorization);
        Client.DefaultRequestHeaders.Authorization = authHeader;

        var content = new StringContent(JsonConvert.SerializeObject(requirements), Encoding.UTF8, "application/json");
        var responseMessage = await Client.GetAsync("api/v1/userOrganizations", ct);

        responseMessage.EnsureSuccessStatusCode();

        string responseContent = await responseMessage.Content.ReadAsStringAsync();
        JObject responseBody = JObject.Parse(responseContent);
        JArray items = responseBody.Value<JArray>("items");
        var result = new List<OrganizationAuthorizationRequirement>();
        foreach (JToken item in items)
        {
            OrganizationAuthorizationRequirement verifiedRequirement = new OrganizationAuthorizationRequirement
            {
                Id = item.Value<string>("id"),
                Code = item.Value<string>("code"),
            };

            // For example, the requirement {Id null, Code "A"} matches item {id "7", code "A"} but
            // not {id "7", code "B"}.
            var verified = requirements.Any(x => (x.Id == null || x.Id == verifiedRequirement.Id)
                && (x.Code == null || x.Code == verifiedRequirement.Code));
            if (verified)
            {
                result.Add(verifiedRequirement);
            }
        }

        return result;
    }
}
