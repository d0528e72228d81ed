/*
 * Reads identity facts back out of a ClaimsPrincipal. Most getters call CheckAuthenticate first,
 * so an unauthenticated principal makes them throw AuthenticationException instead of returning
 * empty. Required claims (user id and tenant id) go through GetClaimValue and throw
 * InsufficientIdentityException when missing, while optional ones return null. Request-scoped
 * claims, such as RequestLocale and the request organization claims, are read before their stored
 * counterparts, so a per-request value overrides the one carried in the identity. The obsolete
 * fields remain only to point to KnownClaimTypes.
 */
using System.Security.Authentication;
using System.Security.Claims;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Contexts;
using ALTEVO.Core.Identity.Exceptions;
using Microsoft.Extensions.Logging;

namespace ALTEVO.Core.Identity;

public static class ClaimsPrincipalExtensions
{
    [Obsolete("Use LocalizationContext.DefaultLanguageCode.")]
    public static string DefaultLanguageCode => LocalizationContext.DefaultLanguageCode;

    /// <summary>
    /// Marked with error set to true, so any use of these fields fails compilation and shows the
    /// message naming the replacement.
    /// </summary>
    [Obsolete("Usage KnownClaimTypes.OrganizationIds", true)]
    public static readonly string ClaimTypeOrganizationIds = KnownClaimTypes.OrganizationIds;

    [Obsolete("Usage KnownClaimTypes.RequestOrganizationIds", true)]
    public static readonly string ClaimsTypeRequestOrganizationIds = KnownClaimTypes.RequestOrganizationIds;

    /// <summary>
    /// Referencing another error-level obsolete member is allowed here because the referencing
    /// field is itself obsolete.
    /// </summary>
    [Obsolete("Usage KnownClaimTypes.AuthorizedOrganizationIds", true)]
    public static readonly string ClaimTypeAuthorizedOrganizationIds = KnownClaimTypes.AuthorizedOrganizationIds;

    [Obsolete("Usage KnownClaimTypes.Organizations", true)]
    public static readonly string ClaimTypeOrganizations = KnownClaimTypes.OrganizationCodes;

    [Obsolete("Usage KnownClaimTypes.RequestOrganizations", true)]
    public static readonly string ClaimsTypeRequestOrganizations = KnownClaimTypes.RequestOrganizationCodes;

    [Obsolete("Usage KnownClaimTypes.AuthorizedOrganizations", true)]
    public static readonly string ClaimTypeAuthorizedOrganizations = KnownClaimTypes.AuthorizedOrganizations;

    /// <summary>
    /// Both delimiters are a comma. They split the raw values in GetSelectedOrganizations and
    /// GetSelectedOrganizationsCodes.
    /// </summary>
    public static readonly char ClaimTypeOrganizationIdDelimiter = ',';
    public static readonly char ClaimTypeOrganizationDelimiter = ',';

    [Obsolete("Don't use it. It will be removed", true)]
    public static readonly char ClaimTypeRoleDelimiter = ',';

    [Obsolete("Usage KnownClaimTypes.TenantId", true)]
    public static readonly string ClaimTypeTenantId = KnownClaimTypes.TenantId;

    [Obsolete("To get current tenant name must call IDP or IDM API. This claim will be removed in future.", true)]
    public static readonly string ClaimTypeTenantName = KnownClaimTypes.TenantName;

    [Obsolete("Usage KnownClaimTypes.UserId", true)]
    public static readonly string ClaimTypeUserId = KnownClaimTypes.UserId;

    [Obsolete("Usage KnownClaimTypes.PersonId", true)]
    public static readonly string ClaimTypePersonId = KnownClaimTypes.PersonId;

    [Obsolete("Usage KnownClaimTypes.Locale", true)]
    public static readonly string ClaimTypeLocale = KnownClaimTypes.Locale;

    [Obsolete("Usage KnownClaimTypes.RequestLocale", true)]
    public static readonly string ClaimsTypeRequestLocale = KnownClaimTypes.RequestLocale;

    [Obsolete("Usage KnownClaimTypes.ClientId", true)]
    public static readonly string ClaimTypeClientId = KnownClaimTypes.ClientId;

    /// <summary>
    /// Gives false for a null principal, a missing identity, or an identity with no authentication
    /// type.
    /// </summary>
    public static bool IsAuthenticated(this ClaimsPrincipal user, ILogger? logger = null)
    {
        return user?.Identity?.IsAuthenticated == true;
    }

    /// <summary>
    /// Logs through the optional logger before throwing, so the failure is recorded even when the
    /// caller catches the exception.
    /// </summary>
    public static void CheckAuthenticate(ClaimsPrincipal user, ILogger? logger = null)
    {
        if (!IsAuthenticated(user, logger))
        {
            logger?.LogError(Resources.Messages.Unauthenticated);
            throw new AuthenticationException(Resources.Messages.Unauthenticated);
        }
    }

    /// <summary>
    /// Serves mandatory claims only. A null result from FindClaim becomes a logged
    /// InsufficientIdentityException carrying the claim type, so GetUserId and GetTenantId never
    /// return null.
    /// </summary>
    private static string GetClaimValue(ClaimsPrincipal user, ILogger? logger, string claimType)
    {
        var claim = user.Claims.FindClaim(claimType);
        if (claim is null)
        {
            logger?.LogError(Resources.Messages.MissingIdentityClaim, claimType);
            throw new InsufficientIdentityException(claimType);
        }

        return claim.Value;
    }

    public static string GetUserId(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return GetClaimValue(user, logger, KnownClaimTypes.UserId);
    }

    public static string GetTenantId(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return GetClaimValue(user, logger, KnownClaimTypes.TenantId);
    }

    [Obsolete("To get current tenant name you must call IDP or IDM API. This claim will be removed in future.", true)]
    public static string GetTenantName(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return GetClaimValue(user, logger, KnownClaimTypes.TenantName);
    }

    /// <summary>
    /// Needs no authentication. Example: with locale_request "de" and locale "en" the result is
    /// "de"; with only "en" it is "en"; with neither it is LocalizationContext.DefaultLanguageCode,
    /// so the result is never null.
    /// </summary>
    public static string GetLanguageCode(this ClaimsPrincipal user, ILogger? logger = null)
    {
        var languageCode = user.Claims.FindClaimValue(KnownClaimTypes.RequestLocale);
        if (languageCode != null)
        {
            return languageCode;
        }

        return user.Claims.FindClaimValue(KnownClaimTypes.Locale) ?? LocalizationContext.DefaultLanguageCode;
    }

    /// <summary>
    /// Example: a raw value "o1,,o2" yields ["o1","o2"] because empty entries are dropped. No claim
    /// at all yields an empty array, but an unauthenticated principal still throws inside
    /// GetRawSelectedOrganizations.
    /// </summary>
    public static string[] GetSelectedOrganizations(this ClaimsPrincipal user, ILogger? logger = null)
    {
        var organizations = user.GetRawSelectedOrganizations(logger);
        if (organizations == null)
        {
            return Array.Empty<string>();
        }

        return organizations.Split(ClaimTypeOrganizationIdDelimiter, StringSplitOptions.RemoveEmptyEntries);
    }

    /// <summary>
    /// The request claim replaces the stored one as a whole; the two lists are never merged.
    /// </summary>
    public static string? GetRawSelectedOrganizations(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.RequestOrganizationIds) ??
               user.Claims.FindClaimValue(KnownClaimTypes.OrganizationIds);
    }

    public static string[] GetSelectedOrganizationsCodes(this ClaimsPrincipal user, ILogger? logger = null)
    {
        var organizations = user.GetRawSelectedOrganizationsCodes(logger);
        if (organizations == null)
        {
            return Array.Empty<string>();
        }

        return organizations.Split(ClaimTypeOrganizationDelimiter, StringSplitOptions.RemoveEmptyEntries);
    }

    public static string? GetRawSelectedOrganizationsCodes(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.RequestOrganizationCodes) ??
               user.Claims.FindClaimValue(KnownClaimTypes.OrganizationCodes);
    }

    public static string? GetEmail(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.Email);
    }

    public static string? GetName(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.UserName);
    }

    public static string? GetGivenName(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.GivenName);
    }

    public static string? GetSurname(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.Surname);
    }

    /// <summary>
    /// Blocks the calling thread until GetRolesAsync finishes, then copies the collection into an
    /// array.
    /// </summary>
    [Obsolete("Use GetRolesAsync instead.")]
    public static string[] GetRoles(this ClaimsPrincipal user, IPlatformAuthorizationService platformAuthorizationService, ILogger? logger = null)
    {
        return user.GetRolesAsync(platformAuthorizationService, logger).GetAwaiter().GetResult().ToArray();
    }

    /// <summary>
    /// The principal is only checked for authentication. The roles come entirely from
    /// platformAuthorizationService, which receives no argument from this method.
    /// </summary>
    public static Task<ICollection<string>> GetRolesAsync(this ClaimsPrincipal user, IPlatformAuthorizationService platformAuthorizationService, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return platformAuthorizationService.GetRolesAsync();
    }

    /// <summary>
    /// Falls back to the standard actor claim when the PersonId claim is absent.
    /// </summary>
    public static string? GetPersonId(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.PersonId) ?? user.Claims.FindClaimValue(KnownClaimTypes.Actor);
    }

    /// <summary>
    /// Unlike the other getters, returns null for an unauthenticated principal instead of throwing.
    /// </summary>
    public static AccountId? GetAccountId(this ClaimsPrincipal user)
    {
        return !IsAuthenticated(user) ? null : AccountId.CreateFromPrincipal(user);
    }

    public static string? GetClientId(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaimValue(KnownClaimTypes.ClientId);
    }

    /// <summary>
    /// Requires both the user id and the user name claims, so a client principal carrying both also
    /// counts as a user context.
    /// </summary>
    public static bool IsUserContext(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaim(KnownClaimTypes.UserId) != null &&
               user.Claims.FindClaim(KnownClaimTypes.UserName) != null;
    }

    public static bool IsTenantContext(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        return user.Claims.FindClaim(KnownClaimTypes.TenantId) != null;
    }

    /// <summary>
    /// Matches the role claim type that ClaimsPrincipalBuilder.AddSpaceOwnerRole writes. The role
    /// value is compared exactly and case-sensitively.
    /// </summary>
    public static bool IsSpaceOwnerRole(this ClaimsPrincipal user, ILogger? logger = null)
    {
        CheckAuthenticate(user, logger);
        var ownerClaims = user.FindAll(ClaimTypes.Role);
        return ownerClaims.Any(r => r.Value == BuiltInRoles.SpaceOwner);
    }

    /// <summary>
    /// Neither this method nor HasFederated checks authentication; both only test whether claims
    /// are present. HasFederated also requires the impersonated claim.
    /// </summary>
    public static bool HasImpersonated(this ClaimsPrincipal user)
    {
        return user.Claims.FindClaimValue(KnownClaimTypes.Impersonated) != null;
    }

    public static bool HasFederated(this ClaimsPrincipal user)
    {
        return user.HasImpersonated() && user.Claims.FindClaimValue(KnownClaimTypes.Federated) != null;
    }

    /// <summary>
    /// Keeps the current identity's authentication type, so the copy's authenticated state follows
    /// that type.
    /// </summary>
    public static ClaimsPrincipal GetOriginIdentity(this ClaimsPrincipal user)
    {
        var origin = user.Claims.GetOriginIdentityClaims();
        var identity = new ClaimsIdentity(origin.Claims, user.Identity?.AuthenticationType);
        var principal = new ClaimsPrincipal(identity);
        return principal;
    }

    /// <summary>
    /// Because CheckAuthenticate runs first, an unauthenticated principal throws rather than
    /// returning false. The type must equal "Certificate" exactly.
    /// </summary>
    public static bool IsAuthenticatedByCertificate(this ClaimsPrincipal user)
    {
        CheckAuthenticate(user);
        return user?.Identity?.AuthenticationType == "Certificate";
    }
}
