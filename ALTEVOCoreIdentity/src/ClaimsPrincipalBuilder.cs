/*
 * Assembles a ClaimsPrincipal outside an HTTP request, for example in tests, jobs or message
 * handlers. The constructor is private, so callers must start from one of the static Create
 * methods. Each of these seeds a fresh ClaimsHelper with identifying claims. The instance methods
 * then add or remove claims on that same helper and return the builder so calls can be chained.
 * Build runs last: it checks that person details come only with a user id, then wraps the
 * collected claims in one ClaimsIdentity with the chosen authentication type.
 */
using System.Security.Claims;
using System.Security.Principal;
using ALTEVO.Core.Identity.Contexts;

namespace ALTEVO.Core.Identity;

/// <summary>
/// Fluent builder and creator of ClaimsPrincipal on "Platform" authentication type by default
/// </summary>
/// <remarks>
/// This suitable for testing or creation application context for job/handled message without http request.
/// </remarks>
public class ClaimsPrincipalBuilder
{
    /// <summary>
    /// Holds the same value as the default argument of AddAuthenticateType. Nothing in this class
    /// assigns it to AuthenticateType.
    /// </summary>
    public const string DefaultAuthenticateType = "Platform";

    /// <summary>
    /// Private, so every builder starts from a Create method with its own ClaimsHelper, which keeps
    /// all claim state until Build.
    /// </summary>
    private ClaimsPrincipalBuilder()
    {
        ClaimsHelper = new ClaimsHelper();
    }

    private ClaimsHelper ClaimsHelper { get; }
    /// <summary>
    /// Stays null unless AddAuthenticateType runs, either directly or through CreateFromPrincipal.
    /// A ClaimsIdentity with a null or empty authentication type reports IsAuthenticated as false.
    /// A principal built without it therefore makes the ClaimsPrincipalExtensions getters throw
    /// AuthenticationException.
    /// </summary>
    protected string AuthenticateType { get; set; }

    /// <summary>
    /// Creates claim principal with user context
    /// </summary>
    /// <param name="userId">User identifier</param>
    /// <param name="tenantId">Current organization identifier</param>
    /// <param name="userName">User name</param>
    /// <returns></returns>
    public static ClaimsPrincipalBuilder CreateUserPrincipal(string userId, string tenantId, string userName)
    {
        var builder = new ClaimsPrincipalBuilder();
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.UserId, userId);
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.TenantId, tenantId);
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.UserName, userName);

        return builder;
    }


    /// <summary>
    /// Creates claim principal with client context
    /// </summary>
    /// <param name="clientId">Current client identifier</param>
    /// <returns></returns>
    public static ClaimsPrincipalBuilder CreateClientPrincipal(string clientId)
    {
        var builder = new ClaimsPrincipalBuilder();
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.ClientId, clientId);

        return builder;
    }

    /// <summary>
    /// Creates claim principal with client context
    /// </summary>
    /// <param name="clientId">Current client identifier</param>
    /// <param name="tenantId">Current tenant identifier</param>
    /// <returns></returns>
    public static ClaimsPrincipalBuilder CreateClientPrincipal(string clientId, string tenantId)
    {
        var builder = new ClaimsPrincipalBuilder();
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.ClientId, clientId);
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.TenantId, tenantId);

        return builder;
    }

    /// <summary>
    /// Copies every claim of an existing principal. It keeps the authentication type only when that
    /// identity is authenticated and the type is non-empty; otherwise the result stays
    /// unauthenticated until AddAuthenticateType is called. Throws ArgumentNullException for a null
    /// principal and InvalidOperationException when it has no identity.
    /// </summary>
    public static ClaimsPrincipalBuilder CreateFromPrincipal(ClaimsPrincipal originPrincipal)
    {
        ArgumentNullException.ThrowIfNull(originPrincipal);
        if (originPrincipal.Identity == null)
        {
            throw new InvalidOperationException("originPrincipal parameter must be with some identity.");
        }

        var builder = new ClaimsPrincipalBuilder();
        foreach (var claim in originPrincipal.Claims)
        {
            builder.ClaimsHelper.AddClaim(claim);
        }

        if (originPrincipal.Identity.IsAuthenticated && !string.IsNullOrEmpty(originPrincipal.Identity.AuthenticationType))
        {
            builder.AddAuthenticateType(originPrincipal.Identity.AuthenticationType);
        }

        return builder;
    }


    /// <summary>
    /// Creates claim principal with user context
    /// </summary>
    /// <param name="clientId">Current client identifier</param>
    /// <param name="tenantId">Current organization identifier</param>
    /// <param name="userId">User identifier on behalf</param>
    /// <param name="userName">User name on behalf</param>
    /// <returns></returns>
    public static ClaimsPrincipalBuilder CreateClientPrincipalOnBehalfUser(string clientId, string tenantId, string userId, string userName)
    {
        // Sets the client id together with the same tenant, user id and user name claim types that
        // IsTenantContext and IsUserContext look for.
        var builder = new ClaimsPrincipalBuilder();
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.ClientId, clientId);
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.TenantId, tenantId);
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.UserId, userId);
        builder.ClaimsHelper.SetClaimValue(KnownClaimTypes.UserName, userName);

        return builder;
    }

    public ClaimsPrincipalBuilder AddLocale(string locale)
    {
        ClaimsHelper.SetClaimValue(KnownClaimTypes.Locale, locale);
        return this;
    }

    public ClaimsPrincipalBuilder AddSelectedOrganization(string organizationId, string organizationCode)
    {
        // AddSelectedOrganizationId returns this, so the code and name below are recorded on the
        // same instance. Ids, codes and names go to three separate claim types, and each is
        // de-duplicated on its own.
        var builder = AddSelectedOrganizationId(organizationId);
        builder.AddSelectedOrganizationCode(organizationCode);
        return builder;
    }

    public ClaimsPrincipalBuilder AddSelectedOrganization(string organizationId, string organizationCode, string organizationName)
    {
        var builder = AddSelectedOrganizationId(organizationId);
        builder.AddSelectedOrganizationCode(organizationCode);
        builder.AddSelectedOrganizationName(organizationName);
        return builder;
    }

    /// <summary>
    /// Records only the id and leaves the codes claim untouched.
    /// </summary>
    [Obsolete("Use AddSelectedOrganizationId or overload with organizationCode parameter instead")]
    public ClaimsPrincipalBuilder AddSelectedOrganization(string organizationId)
    {
        return AddSelectedOrganizationId(organizationId);
    }

    /// <summary>
    /// Reads the current id list, appends the id only when it is absent, and writes the whole list
    /// back. Example: starting from ["o1"], adding "o2" gives ["o1","o2"], and adding "o1" again
    /// leaves it unchanged. List Contains is case-sensitive, so "O1" would be added as a separate
    /// entry.
    /// </summary>
    public ClaimsPrincipalBuilder AddSelectedOrganizationId(string organizationId)
    {
        var organizations = ClaimsHelper.GetClaimEnumerableValue(KnownClaimTypes.OrganizationIds).ToList();
        if (!organizations.Contains(organizationId))
        {
            organizations.Add(organizationId);
            ClaimsHelper.SetClaimEnumerableValue(KnownClaimTypes.OrganizationIds, organizations);
        }

        return this;
    }

    /// <summary>
    /// Uses the same read-append-write steps as AddSelectedOrganizationId, applied to the codes
    /// claim.
    /// </summary>
    public ClaimsPrincipalBuilder AddSelectedOrganizationCode(string organizationCode)
    {
        var organizations = ClaimsHelper.GetClaimEnumerableValue(KnownClaimTypes.OrganizationCodes).ToList();
        if (!organizations.Contains(organizationCode))
        {
            organizations.Add(organizationCode);
            ClaimsHelper.SetClaimEnumerableValue(KnownClaimTypes.OrganizationCodes, organizations);
        }

        return this;
    }

    public ClaimsPrincipalBuilder AddSelectedOrganizationName(string organizationName)
    {
        var organizations = ClaimsHelper.GetClaimEnumerableValue(KnownClaimTypes.OrganizationNames).ToList();
        if (!organizations.Contains(organizationName))
        {
            organizations.Add(organizationName);
            ClaimsHelper.SetClaimEnumerableValue(KnownClaimTypes.OrganizationNames, organizations);
        }

        return this;
    }

    /// <summary>
    /// Throws ArgumentNullException for both null and empty strings. A later call overwrites an
    /// earlier one, so the last value wins.
    /// </summary>
    public ClaimsPrincipalBuilder AddAuthenticateType(string authenticateType = "Platform")
    {
        if (string.IsNullOrEmpty(authenticateType))
        {
            throw new ArgumentNullException(nameof(authenticateType));
        }

        AuthenticateType = authenticateType;
        return this;
    }

    public ClaimsPrincipalBuilder AddClientId(string clientId)
    {
        ClaimsHelper.SetClaimValue(KnownClaimTypes.ClientId, clientId);
        return this;
    }

    public ClaimsPrincipalBuilder AddEmailAddress(string email)
    {
        ClaimsHelper.SetClaimValue(KnownClaimTypes.Email, email);
        return this;
    }

    public ClaimsPrincipalBuilder AddGivenName(string givenName)
    {
        ClaimsHelper.SetClaimValue(KnownClaimTypes.GivenName, givenName);
        return this;
    }

    public ClaimsPrincipalBuilder AddSurname(string surname)
    {
        ClaimsHelper.SetClaimValue(KnownClaimTypes.Surname, surname);
        return this;
    }

    public ClaimsPrincipalBuilder AddPersonId(string personId)
    {
        ClaimsHelper.SetClaimValue(KnownClaimTypes.PersonId, personId);
        return this;
    }

    /// <summary>
    /// Writes the one value under both the "aud" and the "scope" claim types, using AddClaimValue
    /// rather than the SetClaimValue used by the single-valued setters.
    /// </summary>
    public ClaimsPrincipalBuilder AddScope(string scope)
    {
        ClaimsHelper.AddClaimValue("aud", scope);
        ClaimsHelper.AddClaimValue("scope", scope);
        return this;
    }

    /// <summary>
    /// Adds the three OpenID Connect scopes email, openid and profile under the "scope" claim type.
    /// </summary>
    public ClaimsPrincipalBuilder AddUserDefaultScopes()
    {
        ClaimsHelper.AddClaimValue("scope", "email");
        ClaimsHelper.AddClaimValue("scope", "openid");
        ClaimsHelper.AddClaimValue("scope", "profile");
        return this;
    }

    public ClaimsPrincipalBuilder AddSpaceOwnerRole()
    {
        // The literal equals System.Security.Claims.ClaimTypes.Role, which is the type that
        // IsSpaceOwnerRole searches with FindAll.
        ClaimsHelper.AddClaimValue("http://schemas.microsoft.com/ws/2008/06/identity/claims/role", BuiltInRoles.SpaceOwner);
        return this;
    }


    [Obsolete("This method will be removed in future.")]
    public ClaimsPrincipalBuilder ResetRequestOrganization()
    {
        ClaimsHelper.RemoveClaims(KnownClaimTypes.RequestOrganizationCodes);
        ClaimsHelper.RemoveClaims(KnownClaimTypes.RequestOrganizationIds);
        return this;
    }

    /// <summary>
    /// Clears only the selected organization ids, codes and names. The request organization claims,
    /// which the extension getters read first, are removed only by ResetRequestOrganization.
    /// </summary>
    public ClaimsPrincipalBuilder ResetSelectedOrganization()
    {
        ClaimsHelper.RemoveClaims(KnownClaimTypes.OrganizationNames);
        ClaimsHelper.RemoveClaims(KnownClaimTypes.OrganizationCodes);
        ClaimsHelper.RemoveClaims(KnownClaimTypes.OrganizationIds);
        return this;
    }

    public ClaimsPrincipalBuilder SetAsFederatedIdentity()
    {
        ClaimsHelper.IsFederated = true;
        return this;
    }

    public ClaimsPrincipalBuilder LocalImpersonate()
    {
        ClaimsHelper.IncreaseImpersonationLevel();
        return this;
    }

    public ClaimsPrincipal Build()
    {
        // Checking for constraints
        if (ClaimsHelper.Claims.Any(r => r.Type == ClaimTypes.GivenName) ||
            ClaimsHelper.Claims.Any(r => r.Type == ClaimTypes.Surname) ||
            ClaimsHelper.Claims.Any(r => r.Type == ClaimTypes.Email))
        {
            // The check uses System.Security.Claims.ClaimTypes constants, whose values equal
            // KnownClaimTypes.GivenName, Surname and Email used by the setters. Example:
            // CreateClientPrincipal("svc").AddGivenName("g").Build() throws here because no "sub"
            // claim was set, while CreateUserPrincipal followed by the same call passes.
            if (!ClaimsHelper.Claims.Any(r => r.Type == KnownClaimTypes.UserId))
            {
                throw new InvalidOperationException("Given name, surname or email can be setup only if  user's claim exists.");
            }
        }

        // A null AuthenticateType yields an unauthenticated identity.
        var identity = new ClaimsIdentity(ClaimsHelper.Claims, AuthenticateType);
        var principal = new ClaimsPrincipal(identity);

        return principal;
    }
}
