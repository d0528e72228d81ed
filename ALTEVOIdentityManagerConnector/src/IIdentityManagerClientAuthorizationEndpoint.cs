using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager Authorization endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientAuthorizationEndpoint
{
    /// <summary>
    /// Gets all roles for current Identity.
    /// </summary>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection of role codes.</returns>
    Task<CollectionResult<string>> GetRoles(CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Authorizes current Identity if is in role.
    /// </summary>
    /// <param name="roleCode">IdentityManager role code.</param>
    /// <param name="ct">Async cancellation token.</param>
    Task<AuthorizationResultModel> IsInRole(string roleCode, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Authorizes current Identity if is tenant owner.
    /// </summary>
    /// <param name="ct">Async cancellation token.</param>
    Task<AuthorizationResultModel> IsTenantOwner(CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Authorizes current Identity via Application role.
    /// </summary>
    /// <param name="roleCode">IdentityManager role code.</param>
    /// <param name="ct">Async cancellation token.</param>
    Task<AuthorizationResultModel> AuthorizeByRole(string roleCode, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Authorizes current Identity via RightsObject and Permission.
    /// </summary>
    /// <param name="applicationCode">IdentityManager application code.</param>
    /// <param name="rightsObjectCode">IdentityManager rights object code.</param>
    /// <param name="permission">IdentityManager permission.</param>
    /// <param name="ct">Async cancellation token.</param>
    Task<AuthorizationResultModel> Authorize(string applicationCode, string rightsObjectCode, Permission permission, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Checks if right set is valid.
    /// </summary>
    /// <param name="applicationCode">IdentityManager application code.</param>
    /// <param name="rightsObjectCode">IdentityManager rights object code.</param>
    /// <param name="permission">IdentityManager permission.</param>
    /// <param name="ct">Async cancellation token.</param>
    Task<AuthorizationResultModel> IsPermissionValid(string applicationCode, string rightsObjectCode, Permission permission, CancellationToken ct = new CancellationToken());
}
