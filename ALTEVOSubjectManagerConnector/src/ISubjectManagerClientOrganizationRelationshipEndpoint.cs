/*
 * Declares the organization relationship endpoint reached through the client's
 * OrganizationRelationships property. Relationships can be listed as summaries or as full models,
 * fetched by id, created, updated and deleted. Data records attached to a relationship are handled
 * through generic create, get and delete calls keyed by relationshipId and dataId. Separate
 * listings cover federation, supplier and solution-partner relationships; these take a
 * BaseEntityFilter and a kind-specific filter instead of a DataAccessLevel.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Connector;

public interface ISubjectManagerClientOrganizationRelationshipEndpoint
{
    Task<CollectionResult<OrganizationRelationshipModelSummary>> GetOrganizationRelationshipsAsync(
        DataAccessLevel accessLevel,
        PagingFilter pagingFilter,  OrganizationRelationshipFilter filter,
        CancellationToken ct = default);

    /// <summary>
    /// Takes the same arguments as GetOrganizationRelationshipsAsync but returns full
    /// OrganizationRelationshipModel items instead of summaries.
    /// </summary>
    Task<CollectionResult<OrganizationRelationshipModel>> GetOrganizationRelationshipsIncludeDataAsync(
        DataAccessLevel accessLevel,
        PagingFilter pagingFilter, OrganizationRelationshipFilter filter,
        CancellationToken ct = default);

    /// <summary>
    /// This is the endpoint's only single-relationship lookup and has no overload without
    /// acceptNotFound, so the flag is always passed.
    /// </summary>
    Task<OrganizationRelationshipModel> GetOrganizationRelationshipByIdAsync(DataAccessLevel accessLevel,
        string relationshipId, bool acceptNotFound, CancellationToken ct = default);
    
    Task<OrganizationRelationshipModel> CreateOrganizationRelationshipAsync(DataAccessLevel accessLevel,
        OrganizationRelationshipModelCreate model, CancellationToken ct = default);
    
    Task<OrganizationRelationshipModel> UpdateOrganizationRelationshipAsync(
        DataAccessLevel accessLevel, string relationshipId, OrganizationRelationshipModelUpdate model, CancellationToken ct = default);
    
    Task<bool> DeleteOrganizationRelationshipAsync(DataAccessLevel accessLevel, string relationshipId,
          CancellationToken ct = default);
    
    /// <summary>
    /// TResult appears only in the return type, so C# cannot infer it and callers must write both
    /// type arguments. For example, CreateOrganizationRelationshipDataAsync&lt;MyCreate,
    /// MyData&gt;(level, relationshipId, model), where MyCreate derives from
    /// OrganizationRelationshipDataModelCreate and MyData from OrganizationRelationshipDataModel.
    /// </summary>
    Task<TResult> CreateOrganizationRelationshipDataAsync<TModel, TResult>(
        DataAccessLevel accessLevel, string relationshipId, TModel model,
        CancellationToken ct = default)
        where TModel : OrganizationRelationshipDataModelCreate
        where TResult : OrganizationRelationshipDataModel;
    
    /// <summary>
    /// As with the create call, TResult must be written out explicitly, since no argument mentions
    /// it.
    /// </summary>
    Task<TResult> GetOrganizationRelationshipDataAsync<TResult>(
        DataAccessLevel accessLevel, string relationshipId, string dataId, bool acceptNotFound, CancellationToken ct = default)
        where TResult : OrganizationRelationshipDataModel;

    Task<bool> DeleteOrganizationRelationshipDataAsync(
        DataAccessLevel accessLevel, string relationshipId,string dataId,
        CancellationToken ct = default);


    Task<CollectionResult<OrganizationRelationshipModel>> GetFederationRelationshipsAsync(PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter, OrganizationRelationshipFederationFilter filter, CancellationToken ct = default);
    
    Task<CollectionResult<OrganizationRelationshipModel>> GetSupplierRelationshipsAsync(PagingFilter pagingFilter,
       BaseEntityFilter baseEntityFilter, OrganizationRelationshipSupplierFilter filter, 
        CancellationToken ct = default);

    Task<CollectionResult<OrganizationRelationshipModel>> GetSolutionPartnerRelationshipsAsync(PagingFilter pagingFilter,
        BaseEntityFilter baseEntityFilter, OrganizationRelationshipSolutionPartnerFilter filter, CancellationToken ct = default);

    /// <summary>
    /// Its CancellationToken has no default, so callers must pass one, such as
    /// CancellationToken.None.
    /// </summary>
    Task<OrganizationRelationshipModel> UpdateTenantFederationStandardDataAsync(DataAccessLevel accessLevel,
        string relationshipId, string solutionPartnerTenantId, CancellationToken ct);
}
