/*
 * Contract for reading organization models, either one by id within a tenant or as a paged
 * collection scoped by tenant and organization.
 */
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityManager.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Core.Clients;

public interface IOrganizationClient {
    Task<OrganizationModel> GetOrganizationById(string organizationId, string tenantId, bool acceptNotFound = false, CancellationToken ct = default);

    Task<CollectionResult<OrganizationModel>> GetAllOrganizations(PagingFilter pagingFilter, string tenantId, string organizationId, CancellationToken ct = default);
}
