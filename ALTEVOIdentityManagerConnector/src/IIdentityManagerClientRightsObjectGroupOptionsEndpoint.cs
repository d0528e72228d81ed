using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Contracts;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientRightsObjectGroupOptionsEndpoint
{
    /// <summary>
    /// Gets option by group unique identifier and option unique identifier.
    /// </summary>
    /// <param name="groupId">Group unique identifier.</param>
    /// <param name="optionsId">Option unique identifier.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Option as base RightsObjectGroupOptionsModel or extended to type of TOptionModel.</returns>
    Task<TOptionModel> GetByIdAsync<TOptionModel>(string groupId, string optionsId, DataAccessLevel accessLevel, CancellationToken ct = new()) where TOptionModel : RightsObjectGroupOptionsModel;

    /// <summary>
    /// Create option for given group.
    /// </summary>
    /// <param name="groupId">Group unique identifier.</param>
    /// <param name="model">Option create model.</param>
    /// <param name="accessLevel">Data access level.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Option as base RightsObjectGroupOptionsModel or extended to type of TOptionModel.</returns>
    Task<TOptionModel> CreateAsync<TOptionModel, TOptionModelCreate>(string groupId, TOptionModelCreate model, DataAccessLevel accessLevel, CancellationToken ct = new()) where TOptionModel : RightsObjectGroupOptionsModel where TOptionModelCreate : RightsObjectGroupOptionsModelCreate;
}
