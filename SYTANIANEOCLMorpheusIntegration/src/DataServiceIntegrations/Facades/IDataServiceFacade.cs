/*
 * Declares the entry points for data service configuration and tenant-scoped reads: fetching and
 * resetting the cached configuration, setting up data transformations, and reading input queue
 * status and operating logs for a given tenant id.
 */
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Contracts.Primitives;
using ALTEVO.DataService.Edge.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;

public interface IDataServiceFacade
{
    Task<object> GetDataServiceConfigurationAsync(CancellationToken ct = default);

    Task<bool> SetupDataTransformationsAsync(CancellationToken ct = default);

    void ResetDataServiceConfigurationCache();

    Task<IList<EdgeEnqueueDataStatusSummary>> GetInputQueueStatusAsync(string tenantId, PagingFilter pagingFilter,
        CancellationToken ct = default);

    /// <summary>
    /// Only operationScope, operationId and createdFrom are nullable, so a statusSeverity is
    /// required.
    /// </summary>
    Task<IList<OperatingLogModel>> GetOperationLogAsync(
        string tenantId,
        PagingFilter pagingFilter,
        OperationScope? operationScope,
        StatusSeverity statusSeverity,
        Guid? operationId,
        DateTime? createdFrom,
        CancellationToken ct = default);
}
