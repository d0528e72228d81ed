/*
 * Declares tenant-scoped operations on integration process queues: a filtered, paged and sorted
 * listing, lookup of one entry by process id, listing all tenant ids, and skipping an entry.
 */
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.Integration.Models;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Facades;

public interface IIntegrationQueueFacade
{
    Task<CollectionResult<IntegrationProcessQueueModelSummary>> GetAllIntegrationProcessQueuesAsync(
        string tenantId,
        IntegrationProcessQueueFilter filter,
        PagingFilter pagingFilter,
        SortingModel sort,
        CancellationToken ct = default);
    
    /// <summary>
    /// The result is nullable, so a lookup can return no entry.
    /// </summary>
    Task<IntegrationProcessQueueModelSummary?> GetIntegrationProcessQueueByIdAsync(
        string tenantId,
        string processId,
        CancellationToken ct = default
        );
    
    Task<IList<string>> GetAllTenantIdsAsync(CancellationToken ct = default);
    
    /// <summary>
    /// Identifies the entry by the same tenant id and process id pair as the lookup above.
    /// </summary>
    Task<bool> SkipIntegrationProcessQueueByIdAsync(
        string tenantId,
        string processId,
        CancellationToken ct = default);
}
