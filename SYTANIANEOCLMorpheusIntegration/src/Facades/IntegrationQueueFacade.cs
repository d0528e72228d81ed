/*
 * Exposes read and skip operations on integration process queues. Each method builds a query or
 * command object and passes it to the base facade's runners. Each runner call names three types:
 * the request, what the processor produces, and what is handed back. So queue entities come back
 * as summary models, while tenant ids and the skip flag pass through unchanged. The second
 * argument is a lambda the base runner may call to produce a replacement result.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Processing;
using AutoMapper;
using SYTANIA.NEO.CL.Morpheus.Core;
using SYTANIA.NEO.CL.Morpheus.Core.Facades;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.Integration.Commands;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Models;
using SYTANIA.NEO.CL.Morpheus.Integration.Queries;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Facades;

/// <summary>
/// T is the options type passed to the base through IOptions&lt;T&gt;; it must be a class
/// implementing IBaseOptions.
/// </summary>
public class IntegrationQueueFacade<T> : BaseFacade, IIntegrationQueueFacade where T : class, IBaseOptions
{
    public IntegrationQueueFacade(ILogger<IntegrationQueueFacade<T>> logger, IOptions<T> options,
        IRuntimeContext runtimeContext, ALTEVO.Core.Processing.IQueryProcessor queryProcessor, ICommandProcessor commandProcessor,
        IMapper mapper) : base(logger, options, runtimeContext,
        queryProcessor, commandProcessor, mapper)
    {
    }

    public async Task<CollectionResult<IntegrationProcessQueueModelSummary>> GetAllIntegrationProcessQueuesAsync(string tenantId,
        IntegrationProcessQueueFilter filter, PagingFilter pagingFilter, SortingModel sort,
        CancellationToken ct = default)
    {
        var query =
            new GetAllIntegrationProcessQueuesQuery(tenantId, filter, pagingFilter, sort);

        return await RunQueryAsync<GetAllIntegrationProcessQueuesQuery, CollectionResult<IntegrationProcessQueue>,
            CollectionResult<IntegrationProcessQueueModelSummary>>(query, _ => CreateEmptyCollectionResult<IntegrationProcessQueueModelSummary>(), ct);
    }

    public Task<IList<string>> GetAllTenantIdsAsync(
        CancellationToken ct = default)
    {
        var query = new GetAllTenantIdsQuery();

        // There is no await here: the runner's task is returned as is, with an empty list as the
        // replacement value.
        return RunQueryAsync<GetAllTenantIdsQuery, IList<string>, IList<string>>(query, _ => new List<string>(), ct);
    }

    public async Task<IntegrationProcessQueueModelSummary> GetIntegrationProcessQueueByIdAsync(string tenantId, string processId,
        CancellationToken ct = default)
    {
        var query = new GetIntegrationProcessQueuesByIdQuery(tenantId, processId);

        // The replacement lambda throws KeyNotFoundException, so whenever the runner uses it the
        // caller gets that exception instead of a null summary.
        return await RunQueryAsync<GetIntegrationProcessQueuesByIdQuery, IntegrationProcessQueue, IntegrationProcessQueueModelSummary>(query, _ => throw new KeyNotFoundException(), ct);
    }

    public async Task<bool> SkipIntegrationProcessQueueByIdAsync(string tenantId, string processId,
        CancellationToken ct = default)
    {
        var command = new IntegrationProcessQueueSkipCommand(tenantId, processId);

        return await RunCommandAsync<IntegrationProcessQueueSkipCommand, bool, bool>(command, _ => false, ct);
    }
}
