using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientRightsObjectGroupsEndpoint
{
    /// <summary>
    /// Gets rights object group.
    /// </summary>
    /// <param name="code">Right object group code.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Right object group.</returns>
    [Obsolete("Use overload with includeOptions parameter instead.", true)]
    Task<RightObjectGroupModel> GetByIdAsync(string code, DataAccessLevel accessLevel, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets rights object group.
    /// </summary>
    /// <param name="code">Right object group code.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="includeOptions">true, if group options are included in result model; otherwise, false.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Right object group.</returns>
    Task<RightObjectGroupModel> GetByIdAsync(string code, DataAccessLevel accessLevel, bool includeOptions, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets rights object group.
    /// </summary>
    /// <param name="code">Right object group code.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="includeOptions">true, if group options are included in result model; otherwise, false.</param>
    /// <param name="acceptNotFound">true, if group should be returned as null. By default false.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Right object group.</returns>
    Task<RightObjectGroupModel> GetByIdAsync(string code, DataAccessLevel accessLevel, bool includeOptions, bool acceptNotFound, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets rights object group by code.
    /// </summary>
    /// <param name="code">Right object group code.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Right object group.</returns>
    [Obsolete("Use overload with includeOptions parameter instead.", true)]
    Task<RightObjectGroupModel> GetByCodeAsync(string code, DataAccessLevel accessLevel, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets rights object group by code.
    /// </summary>
    /// <param name="code">Right object group code.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="includeOptions">true, if group options are included in result model; otherwise, false.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Right object group.</returns>
    Task<RightObjectGroupModel> GetByCodeAsync(string code, DataAccessLevel accessLevel, bool includeOptions, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets rights object group by code.
    /// </summary>
    /// <param name="code">Right object group code.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="includeOptions">true, if group options are included in result model; otherwise, false.</param>
    /// <param name="acceptNotFound">true, if group should be returned as null. By default false.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Right object group.</returns>
    Task<RightObjectGroupModel> GetByCodeAsync(string code, DataAccessLevel accessLevel, bool includeOptions, bool acceptNotFound, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets all right object groups.
    /// </summary>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="includeOptions">true, if group options are included in result model; otherwise, false.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Right object group summaries.</returns>
    Task<CollectionResult<RightObjectGroupModelSummary>> GetAllAsync(DataAccessLevel accessLevel, bool includeOptions, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Creates a new rights object group.
    /// </summary>
    /// <param name="groupCreateModel">Rights object group create model.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Created rights object group.</returns>
    Task<RightObjectGroupModel> CreateAsync(RightObjectGroupModelCreate groupCreateModel, DataAccessLevel accessLevel, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Updates a rights object group.
    /// </summary>
    /// <param name="groupId">Identifier of rights object group that will be updated.</param>
    /// <param name="model">Rights object group update model.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Rights object group.</returns>
    Task<RightObjectGroupModel> UpdateAsync(string groupId, RightObjectGroupModelUpdate model, DataAccessLevel accessLevel, CancellationToken ct = new CancellationToken());
}
