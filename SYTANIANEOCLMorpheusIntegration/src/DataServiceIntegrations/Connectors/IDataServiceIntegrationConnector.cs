/*
 * Declares the contract for working with the data service: reading queue statuses and operating
 * logs, fetching records as typed query results or as JSON, sending edge data records, waiting on
 * a queued item, and validating data and reporting the results. It also exposes the integration
 * options and the tenant configuration cache, so callers reach both through this one object. Most
 * record reads are keyed by a model id together with a paging filter and a mandant code.
 * ValidateData returns the same list of (T, IList<ValidationResult>) tuples that
 * SendValidationResultsAsync accepts.
 */
using System.ComponentModel.DataAnnotations;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Contracts.Filters;
using ALTEVO.DataService.Contracts.Primitives;
using ALTEVO.DataService.Contracts.Queries;
using ALTEVO.DataService.Edge.Contracts;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;
using Newtonsoft.Json.Linq;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;

public interface IDataServiceIntegrationConnector
{
    IDataServiceIntegrationOptions IntegrationOptions { get; }

    IDataServiceConfigurationTenantCache Cache { get; }

    Task<IList<EdgeEnqueueDataStatusSummary>> GetStatusesAsync(PagingFilter pagingFilter,
        CancellationToken ct = default);

    Task<EdgeEnqueueDataStatusModel> GetStatusAsync(
        string queueItemId,
        CancellationToken ct = default);

    Task<IList<OperatingLogModel>> GetLogsAsync(
        OperatingLogFilter operatingLogFilter, PagingFilter pagingFilter,
        CancellationToken ct = default);

    /// <summary>
    /// The two overloads differ only by the extra dataRecordId: one yields a list and the other a
    /// single item that may be null, each paired with a bool.
    /// </summary>
    Task<(bool, IList<T>)> GetDataFromDataServiceAsync<T>(Guid dataModelId, string mandantCode,
        CancellationToken ct = default);

    Task<(bool, T?)> GetDataFromDataServiceAsync<T>(Guid dataModelId, string mandantCode, Guid dataRecordId,
        CancellationToken ct = default);

    /// <summary>
    /// Unlike the other typed reads, this one takes neither a mandant code nor a paging filter.
    /// </summary>
    Task<TModel?> GetDataRecordAsContractAsync<TModel>(
        Guid modelId, Guid recordId,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult;

    Task<IList<TModel>?> GetDataAsContractAsync<TModel>(
        Guid modelId, PagingFilter pagingFilter, string mandantCode,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult;

    /// <summary>
    /// Same as the overload above plus a sourceId, which the signature allows to be null.
    /// </summary>
    Task<IList<TModel>?> GetDataAsContractAsync<TModel>(Guid modelId, PagingFilter pagingFilter, string mandantCode,
        Guid? sourceId, CancellationToken ct = default)
        where TModel : DataServiceQueryResult;

    /// <summary>
    /// The key here is paired with an arbitrary object value, whereas the lookup variant below
    /// requires a Guid value.
    /// </summary>
    Task<IList<TModel>?> GetDataFilteredByScalarAsync<TModel>(
        Guid modelId, KeyValuePair<string, object> keyAndValue,
        PagingFilter pagingFilter, string mandantCode,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult;

    Task<IList<TModel>?> GetDataReferencedByLookupAsync<TModel>(Guid modelId,
        KeyValuePair<string, Guid> keyValuePair, PagingFilter pagingFilter,
        string mandantCode,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult;

    Task<JObject?> GetDataAsJsonAsync(Guid modelId, PagingFilter pagingFilter, string mandantCode,
        CancellationToken ct = default);

    Task<JObject?> GetDataAsJsonAsync(Guid modelId, PagingFilter pagingFilter, string mandantCode, string externalId,
        CancellationToken ct = default);

    Task<IList<JObject>?> GetDataItemsAsJsonAsync(
        Guid modelId, PagingFilter pagingFilter,
        string mandantCode,
        string externalId, CancellationToken ct = default);

    Task<EdgeEnqueueDataStatusModel?> SendDataRecordsToDataServiceAsync(Guid sourceId,
        IList<EdgeDataRecord> dataRecords, Guid? operationId = default,
        CancellationToken ct = default);

    /// <summary>
    /// Takes no cancellation token, unlike the other asynchronous members.
    /// </summary>
    Task<EdgeEnqueueDataStatusModel?> WaitForDataTransformationFinish(string queueItemId);

    /// <summary>
    /// Synchronous and unconstrained on T, while SendValidationResultsAsync additionally requires T
    /// to derive from DataServiceQueryExtendedResult before it accepts these tuples.
    /// </summary>
    IList<(T, IList<ValidationResult>)> ValidateData<T>(IList<T> dataForValidation);

    Task<bool> SendValidationResultsAsync<T>(IList<(T data, IList<ValidationResult> validationResult)> validationResults,
        StatusSeverity severity,
        Guid? operationId = default, CancellationToken ct = default)
        where T : DataServiceQueryExtendedResult;

    Task<OperatingLogModelCreate> SendValidationResultToOperatingLogAsync<T>(T data,
        IEnumerable<ValidationResult> validationResults, StatusSeverity severity,
        Guid? operationId = default,
        CancellationToken ct = default)
        where T : DataServiceQueryExtendedResult;

    /// <summary>
    /// Passes the identifying data as separate externalId, mandantCode and DataServiceQueryId
    /// arguments instead of a DataServiceQueryExtendedResult item.
    /// </summary>
    Task<OperatingLogModelCreate> SendValidationResultToOperatingLogAsync(
        IEnumerable<ValidationResult> validationResults,
        StatusSeverity severity,
        string externalId, string mandantCode,
        DataServiceQueryId dsQueryId,
        Guid? operationId = default, CancellationToken ct = default);

    Task<bool> SetupDataTransformationsAsync(Guid sourceId, CancellationToken ct = default);
}
