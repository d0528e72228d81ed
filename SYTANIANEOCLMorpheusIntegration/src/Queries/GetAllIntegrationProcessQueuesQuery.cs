/*
 * Immutable request for one page of a tenant's integration process queue entries. It carries the
 * filter, the paging window and the sort settings that GetAllIntegrationProcessQueuesQueryHandler
 * reads. The constructor stores these values as given, without null checks.
 */
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Processing;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Models;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Queries
{
    public class GetAllIntegrationProcessQueuesQuery : IQuery<CollectionResult<IntegrationProcessQueue>>
    {
        public GetAllIntegrationProcessQueuesQuery(string tenantId, IntegrationProcessQueueFilter filter, PagingFilter pagingFilter, SortingModel sortingModel)
        {
            TenantId = tenantId;
            Filter = filter;
            PagingFilter = pagingFilter;
            SortingModel = sortingModel;
        }

        public string TenantId { get; }
        public IntegrationProcessQueueFilter Filter { get; }
        public PagingFilter PagingFilter { get; }
        public SortingModel SortingModel { get; }
    }
}
