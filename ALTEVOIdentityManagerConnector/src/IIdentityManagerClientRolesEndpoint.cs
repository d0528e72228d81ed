using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager  roles endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientRolesEndpoint
{
    /// <summary>
    /// Gets direct members of role identified by role code.
    /// </summary>
    /// <param name="roleCode">Full role code.</param>
    /// <param name="filter">Filter to filter direct members.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection of direct members of role.</returns>
    [Obsolete("Use override with pagingFilter parameter. Change your logic to support pagination.")]
    Task<CollectionResult<RoleMemberModel>> GetMembersForRoleCodeAsync(string roleCode, RoleMemberFilter filter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets direct members of role identified by role code.
    /// </summary>
    /// <param name="roleCode">Full role code.</param>
    /// <param name="filter">Filter to filter direct members.</param>
    /// <param name="pagingFilter">Paging filter attributes.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection of direct members of role.</returns>
    Task<CollectionResult<RoleMemberModel>> GetMembersForRoleCodeAsync(string roleCode, RoleMemberFilter filter, PagingFilter pagingFilter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets direct membership for role identified by role code.
    /// </summary>
    /// <param name="roleCode">Full role code.</param>
    /// <param name="pagingFilter">Paging filter attributes.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection of direct membership for role.</returns>
    Task<CollectionResult<RoleMemberModel>> GetMemberOfForRoleCodeAsync(string roleCode, PagingFilter pagingFilter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets role by its role code.
    /// </summary>
    /// <param name="roleCode">Specific role code.</param>
    /// <param name="accessLevel">Specific data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Role with details.</returns>
    Task<RoleModel> GetRoleByCodeAsync(string roleCode, DataAccessLevel accessLevel = DataAccessLevel.ViewAll, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets role by its role code.
    /// </summary>
    /// <param name="roleCode">Specific role code.</param>
    /// <param name="acceptNotFound">If true, role is returned as null when role cannot be found.</param>
    /// <param name="accessLevel">Specific data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Role with details.</returns>
    Task<RoleModel> GetRoleByCodeAsync(string roleCode, bool acceptNotFound, DataAccessLevel accessLevel = DataAccessLevel.ViewAll, CancellationToken ct = new CancellationToken());
}
