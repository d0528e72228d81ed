/*
 * Implements the integration's DataService calls on top of DataServiceClient, whose
 * NewRequestAsync builds each request under ApiVersionPrefix and whose GetSingleResultAsync reads
 * the answer. Reads go through GetAsync, which lets each call add its query arguments and choose
 * whether not-found is accepted; writes go through SendAsync, which attaches the given object as
 * the body. Calls that return lists unwrap CollectionResult.Items and answer an empty list when
 * the result or its Items is null, so callers get no null list. Lookups of one agent, source or
 * record by id or code accept not-found; list queries, imports and log writes do not.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Connector;
using ALTEVO.DataService.Connector.Options;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Contracts.Filters;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Models;

/// <summary>
/// HTTP client for the DataService API calls of the integration. A missing agent, source or record
/// answers null.
/// </summary>
public class CustomDataServiceClient : DataServiceClient, ICustomDataServiceClient
{
    public CustomDataServiceClient(IOptions<DataServiceClientOptions> options, ILogger<CustomDataServiceClient> logger,
        IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders)
        : base(options, logger, tokenProvider, headerProviders)
    { }

    /// <summary>
    /// The arguments callback receives the fresh request and returns it decorated; calls with no
    /// extra arguments pass r =&gt; r, as GetDataSourceAsync does.
    /// </summary>
    private async Task<T> GetAsync<T>(string resource, Func<IRequest, IRequest> arguments, bool acceptNotFound, CancellationToken ct)
        => await GetSingleResultAsync<T>(arguments(await NewRequestAsync(HttpMethod.Get, $"{ApiVersionPrefix}/{resource}", ct)), acceptNotFound, ct);

    /// <summary>
    /// Passes acceptNotFound as false for every write and attaches the given object with WithBody.
    /// </summary>
    private async Task<T> SendAsync<T>(HttpMethod method, string resource, object body, CancellationToken ct)
        => await GetSingleResultAsync<T>((await NewRequestAsync(method, $"{ApiVersionPrefix}/{resource}", ct)).WithBody(body), false, ct);

    /// <summary>Querying filter and paging as query arguments (null values are left out).</summary>
    private static IRequest WithQuery(IRequest request, PagingFilter pagingFilter, QueryingFilter queryingFilter)
    {
        // Paging is applied first, so it is sent even when queryingFilter is null.
        request = WithPaging(request, pagingFilter);
        if (queryingFilter == null) return request;
        // Each filter field is sent under its own property name only when set; for example, a
        // filter with only SourceId set adds just a SourceId argument.
        if (queryingFilter.MandantCode != null) request = request.WithArgument(nameof(queryingFilter.MandantCode), queryingFilter.MandantCode);
        if (queryingFilter.SourceId != null) request = request.WithArgument(nameof(queryingFilter.SourceId), queryingFilter.SourceId);
        if (queryingFilter.SelfSourceId != null) request = request.WithArgument(nameof(queryingFilter.SelfSourceId), queryingFilter.SelfSourceId);
        if (queryingFilter.ExternalId != null) request = request.WithArgument(nameof(queryingFilter.ExternalId), queryingFilter.ExternalId);
        return request;
    }

    /// <summary>
    /// includeMetadata is always sent, also when it is false.
    /// </summary>
    public Task<DataAgentDefinition> GetDataAgentAsync(Guid id, bool includeMetadata = false, CancellationToken ct = default)
        => GetAsync<DataAgentDefinition>($"DataAgents/{id}", r => r.WithArgument(nameof(includeMetadata), includeMetadata), true, ct);

    /// <summary>
    /// The code is escaped so it stays one path segment; for example, a code a/b is sent as a%2Fb.
    /// </summary>
    public Task<DataAgentDefinition> GetDataAgentByCodeAsync(string code, bool includeMetadata = false, CancellationToken ct = default)
        => GetAsync<DataAgentDefinition>($"DataAgents/code/{Uri.EscapeDataString(code)}", r => r.WithArgument(nameof(includeMetadata), includeMetadata), true, ct);

    public Task<DataAgentDefinition> ImportDataAgentAsync(DataAgentDefinitionImport dataAgent, CancellationToken ct = default)
        => SendAsync<DataAgentDefinition>(HttpMethod.Post, "DataAgents/import", dataAgent, ct);

    /// <summary>
    /// agentId is added after the paging arguments; a null result yields an empty list.
    /// </summary>
    public async Task<IList<DataSourceDefinition>> GetDataSourcesAsync(PagingFilter pagingFilter, string agentId, CancellationToken ct = default)
        => (await GetAsync<CollectionResult<DataSourceDefinition>>("DataSources", r => WithPaging(r, pagingFilter).WithArgument(nameof(agentId), agentId), false, ct))?.Items
           ?? new List<DataSourceDefinition>();

    public Task<DataSourceDefinition> GetDataSourceAsync(Guid id, CancellationToken ct = default)
        => GetAsync<DataSourceDefinition>($"DataSources/{id}", r => r, true, ct);

    public Task<DataSourceDefinition> ImportDataSourceAsync(DataSourceDefinitionImport dataSource, CancellationToken ct = default)
        => SendAsync<DataSourceDefinition>(HttpMethod.Post, "DataSources/import", dataSource, ct);

    /// <summary>
    /// The updated source the PUT returns is read but not handed to the caller, who gets only a
    /// Task.
    /// </summary>
    public Task SetIntegrationSettingsAsync(Guid sourceId, SourceIntegrationSettings settings, CancellationToken ct = default)
        => SendAsync<DataSourceDefinition>(HttpMethod.Put, $"DataSources/{sourceId}/IntegrationSettings", settings, ct);

    public async Task<IList<T>> GetDataAsync<T>(Guid modelId, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default)
        => (await GetAsync<CollectionResult<T>>($"Data/{modelId}", r => WithQuery(r, pagingFilter, queryingFilter), false, ct))?.Items ?? new List<T>();

    public Task<T> GetDataAsync<T>(Guid modelId, Guid recordId, Guid sourceId, CancellationToken ct = default)
        => GetAsync<T>($"Data/{modelId}/{recordId}", r => r.WithArgument(nameof(sourceId), sourceId), true, ct);

    /// <summary>
    /// The body is returned as text through AsString, without GetSingleResultAsync, so the
    /// acceptNotFound handling of the other reads does not apply here.
    /// </summary>
    public async Task<string> GetDataAsStringAsync(Guid modelId, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default)
    {
        var request = WithQuery(await NewRequestAsync(HttpMethod.Get, $"{ApiVersionPrefix}/Data/{modelId}", ct), pagingFilter, queryingFilter);
        return await request.AsString();
    }

    /// <summary>
    /// For example, a pair with Key Customer and Value g adds the argument Customer.Id.RecordId=g
    /// on top of the paging and filter arguments.
    /// </summary>
    public async Task<IList<T>> GetDataReferencedByLookupAsync<T>(Guid modelId, KeyValuePair<string, Guid> keyValuePair, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default)
        => (await GetAsync<CollectionResult<T>>($"Data/{modelId}", r => WithQuery(r, pagingFilter, queryingFilter).WithArgument($"{keyValuePair.Key}.Id.RecordId", keyValuePair.Value), false, ct))?.Items ?? new List<T>();

    public async Task<IList<T>> GetDataFilteredByScalarAsync<T>(Guid modelId, KeyValuePair<string, object> keyAndValue, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default)
        => (await GetAsync<CollectionResult<T>>($"Data/{modelId}", r => WithQuery(r, pagingFilter, queryingFilter).WithArgument(keyAndValue.Key, keyAndValue.Value), false, ct))?.Items ?? new List<T>();

    public Task<OperatingLogModel> CreateOperatingLogItemAsync(OperatingLogModelCreate item, CancellationToken ct = default)
        => SendAsync<OperatingLogModel>(HttpMethod.Post, "OperatingLog", item, ct);

    /// <summary>
    /// WithArguments turns the filter's properties into query arguments alongside the paging ones.
    /// </summary>
    public async Task<IList<OperatingLogModel>> GetOperatingLogsAsync(OperatingLogFilter filter, PagingFilter pagingFilter, CancellationToken ct = default)
        => (await GetAsync<CollectionResult<OperatingLogModel>>("OperatingLog", r => WithPaging(r, pagingFilter).WithArguments(filter), false, ct))?.Items ?? new List<OperatingLogModel>();
}
