/*
 * Declares the asynchronous contract for an edge data service client. It covers queuing data
 * records for a source, listing, reading and cancelling queued items, reading source
 * configuration, and registering an agent and reporting its status. Queuing starts with an
 * operation id and continues against a queue item id. Every member takes an optional cancellation
 * token.
 */
using System;
using System.Collections.Generic;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Edge.Contracts;

namespace ALTEVO.DataService.Edge.Client;

public interface IDataServiceEdgeClient
{
    /// <summary>
    /// Paged listing returns summaries, while the overload below fetches one item's full status
    /// model by queue item id.
    /// </summary>
    Task<IList<EdgeEnqueueDataStatusSummary>> GetEnqueueDataAsync(string sourceId, PagingFilter pagingFilter, CancellationToken ct = default);
    Task<EdgeEnqueueDataStatusModel> GetEnqueueDataAsync(string sourceId, string queueItemId, bool acceptNotFound = false, CancellationToken ct = default);
    Task<EdgeEnqueueDataStatusModel> StartEnqueueDataAsync(string sourceId, string operationId, EdgeDataCollection<EdgeDataRecord> dataCollection, CancellationToken ct = default);
    Task<EdgeEnqueueDataStatusModel> AppendEnqueueDataAsync(string sourceId, string queueItemId, EdgeDataCollection<EdgeDataRecord> dataCollection, CancellationToken ct = default);
    Task<bool> CancelEnqueueDataAsync(string sourceId, string queueItemId, CancellationToken ct = default);

    /// <summary>
    /// Passing true to Obsolete makes any call to this overload a compile error, so callers must
    /// use the start and append pair.
    /// </summary>
    [Obsolete("Prefer use StartEnqueueData/AppendEnqueueData instead.", true)]
    Task<Guid> SendDataAsync(Guid sourceId, EdgeDataCollection<EdgeDataRecord> dataContract, CancellationToken ct = default);

    [Obsolete("Prefer use StartEnqueueData/AppendEnqueueData instead.", true)]
    Task<Guid> SendDataAsync(Guid sourceId, Guid operationId, EdgeDataCollection<EdgeDataRecord> dataContract, CancellationToken ct = default);

    Task<DataSourceEdgeConfiguration> GetConfigurationAsync(string sourceId, CancellationToken ct = default);

    /// <summary>
    /// Marked as an error, so only the string-keyed overload can be called.
    /// </summary>
    [Obsolete("Prefer use GetConfiguration with string parameter instead.", true)]
    Task<DataSourceEdgeConfiguration> GetConfigurationAsync(Guid sourceId, CancellationToken ct = default);

    Task<DataAgentEdgeConfiguration> ConfigureAgentAsync(DataAgentEdgeRegistration registration, CancellationToken ct = default);
    /// <summary>
    /// The overload is chosen by the status type passed: source status here, agent status below.
    /// </summary>
    Task SetAgentStatusAsync(DataSourceEdgeStatus status, CancellationToken ct = default);
    Task SetAgentStatusAsync(DataAgentEdgeStatus status, CancellationToken ct = default);
}
