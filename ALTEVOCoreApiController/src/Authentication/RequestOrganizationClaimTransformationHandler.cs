/*
 * Reads organizations selected through the X-Organization-Id and X-Organization-Code request
 * headers and stores them as request-organization claims on the principal's identity. Headers that
 * repeat the organizations already in the principal's claims change nothing. Federated or non-user
 * principals get the header values without a remote check. For other principals the identity
 * service verifies the values and the result is cached for 30 minutes per account, tenant and
 * header values. A failed check adds the unauthorized marker claim that
 * OrganizationClaimRequirementHandler rejects.
 */
using ALTEVO.Core.Identity;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;
using System.Net.Http;
using System.Security.Claims;

namespace ALTEVO.Core.ApiController.Authentication;

public class RequestOrganizationClaimTransformationHandler : IClaimsTransformationHandler
{
    protected const string XOrganizationCodeHeader = "X-Organization-Code";
    protected const string XOrganizationIdHeader = "X-Organization-Id";

    /// <summary>
    /// Claim type used as a marker. Its presence, with the value "1", makes
    /// OrganizationClaimRequirementHandler fail the request.
    /// </summary>
    public const string RequestOrgUnauthorized = "RequestToOrganizationUnathorized";

    public RequestOrganizationClaimTransformationHandler(IHttpContextAccessor httpContextAccessor,
        ILogger<RequestOrganizationClaimTransformationHandler> logger,
        IIdentityOrganizationService identityService,
        IMemoryCache cache)
    {
        Log = logger;
        IdentityService = identityService;
        Cache = cache;
        HttpContextAccessor = httpContextAccessor;
    }

    protected IHttpContextAccessor HttpContextAccessor { get; }
    protected ILogger Log { get; }
    protected IIdentityOrganizationService IdentityService { get; }
    protected IMemoryCache Cache { get; }

    public async Task<ClaimsPrincipal> HandleTransformation(ClaimsPrincipal principal)
    {
        // Without an HTTP context there are no headers to read, so the principal passes through
        // unchanged.
        var context = HttpContextAccessor.HttpContext;
        if (context is null)
        {
            return principal;
        }

        // Values keep the order of the headers, and the comparisons below are order-sensitive.
        var requestOrgIds = context.Request.Headers[XOrganizationIdHeader].ToList();
        var requestOrgCodes = context.Request.Headers[XOrganizationCodeHeader].ToList();

        if (requestOrgIds.Count == 0 && requestOrgCodes.Count == 0)
        {
            return principal; // do not change - there is no organization in request
        }

        var originSelectedOrgIds = principal.Claims.FindClaim(KnownClaimTypes.OrganizationIds) != null
            ? principal.Claims.GetClaimEnumerableValue(KnownClaimTypes.OrganizationIds, ",").ToList()
            : new List<string>();

        var originSelectedOrgCodes = principal.Claims.FindClaim(KnownClaimTypes.OrganizationCodes) != null
            ? principal.Claims.GetClaimEnumerableValue(KnownClaimTypes.OrganizationCodes, ",").ToList()
            : new List<string>();

        bool hasSwitchToDifferentOrganization = false;

        if (requestOrgIds.Count > 0)
        {
            // For example, header ids [1, 2] against claim ids [2, 1] fail SequenceEqual and count
            // as a switch.
            hasSwitchToDifferentOrganization = !requestOrgIds.SequenceEqual(originSelectedOrgIds);
        }

        // Codes are compared only when the ids showed no switch or were absent.
        if (!hasSwitchToDifferentOrganization && requestOrgCodes.Count > 0)
        {
            hasSwitchToDifferentOrganization = !requestOrgCodes.SequenceEqual(originSelectedOrgCodes);
        }

        if (!hasSwitchToDifferentOrganization) // do not change - same organization in request between - we save verify (remote) call time
        {
            return principal;
        }

        // The identity must be a ClaimsIdentity because claims are removed and added on it in
        // place.
        if (principal.Identity is not ClaimsIdentity claimsIdentity)
        {
            string msg = $"Unsupported principal identity: {principal.Identity.GetType().FullName}. Organization from request can't be set.";
            throw new NotSupportedException(msg);
        }

        // Counts are checked only when both headers are present: two ids with one code throw,
        // while ids alone are accepted at any count.
        if (requestOrgIds.Count > 0 && requestOrgCodes.Count > 0 && requestOrgIds.Count != requestOrgCodes.Count)
        {
            string msg = $"Invalid request organization headers. If the request header contains both {XOrganizationIdHeader} and {XOrganizationCodeHeader}, it must contain the same number of identifiers!";
            throw new InvalidOperationException(msg);
        }

        var requestOrgRequirements = new List<OrganizationAuthorizationRequirement>();
        if (requestOrgIds.Count > 0 && requestOrgCodes.Count > 0)
        {   // use complete requirements
            // Ids and codes are paired by position, so the first id goes with the first code.
            for (var idx = 0; idx < requestOrgIds.Count; idx++)
            {
                string orgId = requestOrgIds[idx];
                string orgCode = requestOrgCodes[idx];
                requestOrgRequirements.Add(new OrganizationAuthorizationRequirement
                {
                    Id = orgId,
                    Code = orgCode
                });
            }
        }
        else if (requestOrgCodes.Count > 0) { // using only codes
            foreach (string orgCode in requestOrgCodes)
            {
                requestOrgRequirements.Add(new OrganizationAuthorizationRequirement
                {
                    Code = orgCode
                });
            }
        }
        else if (requestOrgIds.Count > 0) { // using only ids
            foreach (string orgId in requestOrgIds)
            {
                requestOrgRequirements.Add(new OrganizationAuthorizationRequirement
                {
                    Id = orgId
                });
            }
        }

        // Existing request-organization claims are removed first so the new values replace them
        // instead of adding to them, and ToList takes a snapshot before the removals.
        foreach (var idClaim in claimsIdentity.Claims.FindAllClaims(KnownClaimTypes.RequestOrganizationIds).ToList())
        {
            claimsIdentity.RemoveClaim(idClaim);
        }

        foreach (var codeClaim in claimsIdentity.Claims.FindAllClaims(KnownClaimTypes.RequestOrganizationCodes).ToList())
        {
            claimsIdentity.RemoveClaim(codeClaim);
        }

        // Federated or non-user principals skip remote verification and receive the header values
        // as they are.
        if (principal.Claims.HasFederated() || !principal.IsUserContext())
        {
            var claimsHelper = new ClaimsHelper();
            // Only the header kinds that are present are written, so a request with ids only
            // produces no codes claim here.
            if (requestOrgIds.Count > 0)
            {
                claimsHelper.AddClaimEnumerableValue(
                KnownClaimTypes.RequestOrganizationIds,
                requestOrgRequirements.Select(r => r.Id));
            }

            if (requestOrgCodes.Count > 0)
            {
                claimsHelper.AddClaimEnumerableValue(
                KnownClaimTypes.RequestOrganizationCodes,
                requestOrgRequirements.Select(r => r.Code));
            }

            claimsIdentity.AddClaims(new[]
            {
                claimsHelper.FindClaim(KnownClaimTypes.RequestOrganizationIds),
                claimsHelper.FindClaim(KnownClaimTypes.RequestOrganizationCodes)
            });
            return principal;
        }

        // verify
        try
        {
            var accountId = principal.GetAccountId();
            var tenantId = principal.GetTenantId();
            // The key joins account id, tenant and raw header lists. For example, account "a",
            // tenant "t", ids [1, 2] and no codes give
            // "RequestOrganizationClaimTransformationHandler-a,t,1,2,".
            string cacheKey = $"{nameof(RequestOrganizationClaimTransformationHandler)}-{accountId.Id},{tenantId},{string.Join(",", requestOrgIds)},{string.Join(",", requestOrgCodes)}";

            // Only fully verified lists are stored, so a cache hit reuses an earlier successful
            // result and skips the remote call.
            if (!Cache.TryGetValue(cacheKey, out List<OrganizationAuthorizationRequirement> verifiedAccess))
            {
                Log.LogDebug("Pull selected organizations from HTTP headers - checking");

                // CancellationToken.None means aborting the request does not cancel this call.
                verifiedAccess = await IdentityService.AuthorizeRequestOrganizationAsync(context, requestOrgRequirements, CancellationToken.None);
            }

            // Success needs one verified item per requirement. For example, if the server confirms
            // one of two requested organizations, the count is 1 against 2 and the marker claim is
            // added.
            if (verifiedAccess.Count == requestOrgRequirements.Count) { // request contains verified organizations
                Log.LogDebug("Pull selected organizations from HTTP headers - verified");

                // Set also runs on a cache hit, which restarts the 30-minute expiration.
                Cache.Set(cacheKey, verifiedAccess, TimeSpan.FromMinutes(30));

                var claimsHelper = new ClaimsHelper();
                claimsHelper.AddClaimEnumerableValue(
                    KnownClaimTypes.RequestOrganizationIds,
                    verifiedAccess.Select(r => r.Id));
                claimsHelper.AddClaimEnumerableValue(
                    KnownClaimTypes.RequestOrganizationCodes,
                    verifiedAccess.Select(r => r.Code));

                claimsIdentity.AddClaims(new[]
                    {
                    claimsHelper.FindClaim(KnownClaimTypes.RequestOrganizationIds),
                    claimsHelper.FindClaim(KnownClaimTypes.RequestOrganizationCodes)
                    });
            }
            else
            {
                claimsIdentity.AddClaim(new Claim(RequestOrgUnauthorized, "1"));
            }
        }
        catch (UnauthorizedAccessException)
        {
            claimsIdentity.AddClaim(new Claim(RequestOrgUnauthorized, "1"));
        }
        catch (HttpRequestException)
        {
            claimsIdentity.AddClaim(new Claim(RequestOrgUnauthorized, "1"));
        }

        return principal;
    }
}
