/*
 * Names the claim types that ClaimsPrincipalBuilder writes and ClaimsPrincipalExtensions reads.
 * The schema URIs for name, email, given name, surname and actor equal the matching
 * System.Security.Claims.ClaimTypes values, so framework lookups and these constants find the same
 * claims.
 */
namespace ALTEVO.Core.Identity;

public static class KnownClaimTypes
{
    public static readonly string ClientId = "client_id";
    public static readonly string UserId = "sub";
    public static readonly string UserName = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/name";
    public static readonly string TenantId = "tid";

    [Obsolete("To get current tenant name must call IDP or IDM API. This claim will be removed in future.")]
    public static readonly string TenantName = "tname";

    public static readonly string OrganizationNames = "orgNames";
    public static readonly string OrganizationIds = "organizations";
    /// <summary>
    /// The extension getters read the request variants before OrganizationIds and
    /// OrganizationCodes, so a per-request selection overrides the stored one.
    /// </summary>
    public static readonly string RequestOrganizationIds = "orgs_request";

    [Obsolete("All granted access based via IdP API. This claim will be removed in future.", true)]
    public static readonly string AuthorizedOrganizationIds = "auth_orgs";

    public static readonly string OrganizationCodes = "orgs_codes";
    public static readonly string RequestOrganizationCodes = "orgs_request_codes";

    [Obsolete("All granted access based via IdP API. This claim will be removed in future.", true)]
    public static readonly string AuthorizedOrganizations = "auth_orgs_codes";

    public static readonly string PersonId = "Actort";


    /// <summary>
    /// Claim value for acting person
    /// </summary>
    public static readonly string Actor = "http://schemas.xmlsoap.org/ws/2009/09/identity/claims/actor";

    public static readonly string Locale = "locale";
    /// <summary>
    /// Read before Locale in GetLanguageCode, so it takes precedence.
    /// </summary>
    public static readonly string RequestLocale = "locale_request";


    public static readonly string Email = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/emailaddress";
    public static readonly string GivenName = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/givenname";
    public static readonly string Surname = "http://schemas.xmlsoap.org/ws/2005/05/identity/claims/surname";
    public static readonly string Impersonated = "impersonated";
    public static readonly string Federated = "federated";
    public static readonly string OriginClaimTypePrefix = "imp_origin_";
}

/// <summary>
/// Repeats the values of the obsolete members above without the Obsolete attribute, so code in this
/// assembly can name them without an obsolete diagnostic.
/// </summary>
static class ObsoleteClaimTypes
{
    public static readonly string TenantName = "tname";
    public static readonly string AuthorizedOrganizationIds = "auth_orgs";
    public static readonly string AuthorizedOrganizations = "auth_orgs_codes";
}
