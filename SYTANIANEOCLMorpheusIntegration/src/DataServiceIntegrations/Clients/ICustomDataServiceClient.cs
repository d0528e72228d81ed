/*
 * Extends IDataServiceClient with calls for data agents and data sources, for reading records of a
 * data model, and for the operating log; CustomDataServiceClient implements it over HTTP.
 * Collection calls take a PagingFilter and, for record queries, a QueryingFilter whose non-null
 * fields become query arguments.
 */
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Connector;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Contracts.Filters;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;

/// <summary>
/// The DataService API calls the integration makes besides the transformation definitions: agent and
/// source definitions, data queries and the operating log.
/// </summary>
public interface ICustomDataServiceClient : IDataServiceClient
{
    Task<DataAgentDefinition> GetDataAgentAsync(Guid id, bool includeMetadata = false, CancellationToken ct = default);
    Task<DataAgentDefinition> GetDataAgentByCodeAsync(string code, bool includeMetadata = false, CancellationToken ct = default);
    Task<DataAgentDefinition> ImportDataAgentAsync(DataAgentDefinitionImport dataAgent, CancellationToken ct = default);

    Task<IList<DataSourceDefinition>> GetDataSourcesAsync(PagingFilter pagingFilter, string agentId, CancellationToken ct = default);
    Task<DataSourceDefinition> GetDataSourceAsync(Guid id, CancellationToken ct = default);
    Task<DataSourceDefinition> ImportDataSourceAsync(DataSourceDefinitionImport dataSource, CancellationToken ct = default);
    Task SetIntegrationSettingsAsync(Guid sourceId, SourceIntegrationSettings settings, CancellationToken ct = default);

    Task<IList<T>> GetDataAsync<T>(Guid modelId, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default);
    /// <summary>
    /// Reads one record of a model by its record id, with the source id sent as an argument; a
    /// missing record gives null.
    /// </summary>
    Task<T> GetDataAsync<T>(Guid modelId, Guid recordId, Guid sourceId, CancellationToken ct = default);
    /// <summary>
    /// Same query as the list form of GetDataAsync, but the response body is returned unparsed.
    /// </summary>
    Task<string> GetDataAsStringAsync(Guid modelId, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default);
    /// <summary>
    /// The pair's Key names the lookup field and its Value the referenced record id, sent as the
    /// argument Key.Id.RecordId.
    /// </summary>
    Task<IList<T>> GetDataReferencedByLookupAsync<T>(Guid modelId, KeyValuePair<string, Guid> keyValuePair, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default);
    /// <summary>
    /// The pair's Key is used as the argument name as it is, with its Value as the filter value.
    /// </summary>
    Task<IList<T>> GetDataFilteredByScalarAsync<T>(Guid modelId, KeyValuePair<string, object> keyAndValue, PagingFilter pagingFilter, QueryingFilter queryingFilter, CancellationToken ct = default);

    Task<OperatingLogModel> CreateOperatingLogItemAsync(OperatingLogModelCreate item, CancellationToken ct = default);
    Task<IList<OperatingLogModel>> GetOperatingLogsAsync(OperatingLogFilter filter, PagingFilter pagingFilter, CancellationToken ct = default);
}
