/*
 * Declares the asynchronous client contract for organization relationship types: lookups by id or
 * code, a paged and filtered listing, and create, update and delete calls. Every member takes a
 * DataAccessLevel first and an optional CancellationToken last.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Connector;

public interface ISubjectManagerClientOrganizationRelationshipTypeEndpoint
{
    Task<OrganizationRelationshipTypeModel> GetByIdAsync(DataAccessLevel accessLevel,
        string id, CancellationToken ct = default);
    
    /// <summary>
    /// This overload adds an acceptNotFound flag to the lookup by id.
    /// </summary>
    Task<OrganizationRelationshipTypeModel> GetByIdAsync(DataAccessLevel accessLevel,
        string id, bool acceptNotFound, CancellationToken ct = default);
    
    Task<OrganizationRelationshipTypeModel> GetByCodeAsync(DataAccessLevel accessLevel,
        string code, CancellationToken ct = default);

    Task<OrganizationRelationshipTypeModel> GetByCodeAsync(DataAccessLevel accessLevel,
        string code, bool acceptNotFound, CancellationToken ct = default);

    /// <summary>
    /// Takes both a paging window and a type filter, and returns summaries wrapped in a
    /// CollectionResult rather than full models.
    /// </summary>
    Task<CollectionResult<OrganizationRelationshipTypeModelSummary>> GetTypesAsync(
        DataAccessLevel accessLevel, PagingFilter pagingFilter,
        OrganizationRelationshipTypeFilter filter, CancellationToken ct = default);

    Task<OrganizationRelationshipTypeModel> CreateNewAsync(DataAccessLevel accessLevel,
        OrganizationRelationshipTypeModelCreate model, CancellationToken ct = default);

    /// <summary>
    /// The id argument picks the record, and a separate update model carries the changes.
    /// </summary>
    Task<OrganizationRelationshipTypeModel> UpdateAsync(DataAccessLevel accessLevel, string id,
        OrganizationRelationshipTypeModelUpdate model, CancellationToken ct = default);

    /// <summary>
    /// Returns a bool rather than the removed model.
    /// </summary>
    Task<bool> DeleteAsync(DataAccessLevel accessLevel, string id,
        CancellationToken ct = default);
}
