/*
 * Connects this integration to the data service. It reads records, enqueues outgoing records,
 * tracks queue status, and writes validation failures to the operating log. Queries and
 * operating-log calls go through the custom data client, and queue operations go through the edge
 * client. The tenant configuration cache supplies the data source and data agent that several
 * methods read. IntegrationOptions.DataSourceId is the default source for single-record reads and
 * status lookups. Typical call sequences are: SendDataRecordsToDataServiceAsync, then
 * WaitForDataTransformationFinish with the returned QueueItemId; and ValidateData, then
 * SendValidationResultsAsync with its output.
 */
using ALTEVO.Core.ApiConnector.Connector;
using ALTEVO.Core.ApiConnector.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Contracts.Filters;
using ALTEVO.DataService.Contracts.Primitives;
using ALTEVO.DataService.Contracts.Queries;
using ALTEVO.DataService.Edge.Client;
using ALTEVO.DataService.Edge.Contracts;
using ALTEVO.DataService.Primitives.v2.Model;
using SYTANIA.NEO.CL.Morpheus.Core;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Exceptions;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Newtonsoft.Json;
using Newtonsoft.Json.Linq;
using Pathoschild.Http.Client;
using System.ComponentModel.DataAnnotations;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;

//INTEGRATION CONNECTOR
/// <summary>
/// Class that serves as a connector to the Data Service Integration API.
/// This class provides operations to interact with the Data Service endpoints.
/// </summary>
public class DataServiceIntegrationConnector<TOptions>(
    ILogger<DataServiceIntegrationConnector<TOptions>> logger,
    IOptions<TOptions> integrationOptions,
    IDataServiceEdgeClient dataServiceEdgeClient,
    ICustomDataServiceClient dataServiceClient,
    IDataServiceMetadataExchangeProvider dataServiceMetadataExchangeProvider,
    IDataServiceConfigurationTenantCache cache)
    : IDataServiceIntegrationConnector
    where TOptions : class, IDataServiceIntegrationOptions
{
    #region Properties

    /// <summary>
    /// Logger dependency provided to this class.
    /// </summary>
    private ILogger Logger { get; } = logger;
    /// <summary>
    /// IDataServiceIntegrationOptions dependency provided to this class.
    /// </summary>
    public IDataServiceIntegrationOptions IntegrationOptions { get; } = integrationOptions?.Value ?? throw new ArgumentNullException(nameof(integrationOptions)); 
    /// <summary>
    /// Client for data service edge
    /// </summary>
    private IDataServiceEdgeClient DataServiceEdgeClient { get; } = dataServiceEdgeClient;

    private ICustomDataServiceClient DataServiceClient { get; } = dataServiceClient;

    private IDataServiceMetadataExchangeProvider DataServiceMetadataExchangeProvider { get; } = dataServiceMetadataExchangeProvider;

    /// <summary>
    /// Cached tenant configuration whose dataSource and dataAgent entries are read on each call to
    /// the paged record fetch and to the operating-log writer, rather than being captured once at
    /// construction.
    /// </summary>
    public IDataServiceConfigurationTenantCache Cache { get; } = cache;
    #endregion

    /// <summary>
    /// Reads every record of a model for one mandant. It finds the consumer setting for the model
    /// in the cached data source, requires exactly one included source id, and pages through the
    /// data client until a short page arrives. The flag is true whenever the method returns;
    /// configuration problems surface as exceptions instead.
    /// </summary>
    public async Task<(bool, IList<T>)> GetDataFromDataServiceAsync<T>(
        Guid dataModelId,
        string mandantCode,
        CancellationToken ct = default)
    {
        var cacheResult = await Cache.GetConfigurationAsync(ct);
        var consumedSource = cacheResult.dataSource
            .ConsumerSettings?
            .FirstOrDefault(x => x.ModelId == dataModelId);

        // A missing ConsumerSettings list, no entry for this model, or an empty IncludedSourceIds
        // list all make the condition true and end in the same configuration exception.
        if (consumedSource?.IncludedSourceIds.Any() != true)
        {
            throw new DataServiceConfigException($"DataSource '{cacheResult.dataSource.Id}' has no consumer settings defined for '{dataModelId}' data-model.");
        }

        if (consumedSource.IncludedSourceIds.Count > 1)
        {
            throw new DataServiceConfigException($"DataSource '{cacheResult.dataSource.Id}' has more than single consumer source defined for '{dataModelId}' data-model.");
        }

        // Guid.Parse below throws a FormatException if this id string is not a GUID.
        var dataSourceId = consumedSource.IncludedSourceIds.Single();

        // SourceId restricts results to the single consumed source, and SelfSourceId carries this
        // integration's own data source id.
        var filter = new QueryingFilter
        {
            MandantCode = mandantCode,
            SourceId = Guid.Parse(dataSourceId),
            SelfSourceId = IntegrationOptions.DataSourceId,
        };

        var offset = 0;
        var limit = 100;
        var lastPage = false;
        var result = new List<T>();

        // Example with 250 records: requests at offsets 0, 100 and 200 return 100, 100 and 50
        // items, and the 50-item page ends the loop. With exactly 200 records, a third request
        // returns 0 items before the loop stops.
        while(!lastPage)
        {
            var page = new PagingFilter
            {
                Offset = offset,
                Limit = limit
            };

            var queryResult = await DataServiceClient.GetDataAsync<T>(
                       modelId: dataModelId,
                       pagingFilter: page,
                       queryingFilter: filter,
                       ct: ct);

            // Offset advances by the page size, not by the returned count, so the next request
            // starts right after the previous full page.
            offset += limit;
            lastPage = limit > queryResult.Count;
            result.AddRange(queryResult);
        }

        return (true, result);
    }

    /// <summary>
    /// Fetches one record by id, scoped to this integration's DataSourceId. The flag is true
    /// whenever a result is returned.
    /// </summary>
    public async Task<(bool, T)> GetDataFromDataServiceAsync<T>(
        Guid dataModelId,
        string mandantCode,
        Guid dataRecordId,
        CancellationToken ct = default)
    {
        var queryResult = await DataServiceClient.GetDataAsync<T>(
                   modelId: dataModelId,
                   recordId: dataRecordId,
                   sourceId: IntegrationOptions.DataSourceId,
                   ct: ct);
        
        return (true, queryResult);
    }

    /// <summary>
    /// Asynchronously retrieves the list of enqueue data statuses using the <see cref="IDataServiceEdgeClient.GetEnqueueDataAsync"/> method.
    /// </summary>
    /// <param name="pagingFilter">The paging filter.</param>
    /// <param name="ct"></param>
    /// <returns></returns>
    public Task<IList<EdgeEnqueueDataStatusSummary>> GetStatusesAsync(
        PagingFilter pagingFilter,
        CancellationToken ct = default)
    {
        // Lists queue statuses only for this integration's own data source, using the caller's
        // paging.
        return DataServiceEdgeClient.GetEnqueueDataAsync(
            IntegrationOptions.DataSourceId.ToString(),
            pagingFilter,
            ct);
    }

    /// <summary>
    /// Asynchronously retrieves the status of a given ID using the <see cref="IDataServiceEdgeClient.GetEnqueueDataAsync"/> method.
    /// </summary>
    /// <param name="queueItemId">The ID of the queue to get the status of.</param>
    /// <param name="ct"></param>
    /// <returns></returns>
    public Task<EdgeEnqueueDataStatusModel> GetStatusAsync(
        string queueItemId,
        CancellationToken ct = default)
    {
        // Looks up one queue item under this integration's data source, passing acceptNotFound as
        // false.
        return DataServiceEdgeClient.GetEnqueueDataAsync(
            IntegrationOptions.DataSourceId.ToString(),
            queueItemId,
            acceptNotFound: false,
            ct);
    }

    #region Common Contracts use

    /// <summary>
    /// Contract-typed single read, scoped to this integration's DataSourceId like the
    /// tuple-returning overload.
    /// </summary>
    public async Task<TModel> GetDataRecordAsContractAsync<TModel>(
        Guid modelId,
        Guid recordId,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult
    {
        return await DataServiceClient.GetDataAsync<TModel>(modelId, recordId, IntegrationOptions.DataSourceId, ct);
    }

    /// <summary>
    /// Passes sourceId straight into the filter, so a null value leaves SourceId unset and only the
    /// mandant restriction applies.
    /// </summary>
    public async Task<IList<TModel>> GetDataAsContractAsync<TModel>(
        Guid modelId,
        PagingFilter pagingFilter,
        string mandantCode,
        Guid? sourceId,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult
    {
        var filter = new QueryingFilter
        {
            MandantCode = mandantCode,
            SourceId = sourceId,
        };
        return await DataServiceClient.GetDataAsync<TModel>(modelId, pagingFilter, filter, ct);
    }
        
    /// <summary>
    /// Same query as the overload above, but the filter carries only the mandant code.
    /// </summary>
    public async Task<IList<TModel>> GetDataAsContractAsync<TModel>(
        Guid modelId,
        PagingFilter pagingFilter,
        string mandantCode,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult
    {
        var queryingFilter = new QueryingFilter
        {
            MandantCode = mandantCode
        };
        return await DataServiceClient.GetDataAsync<TModel>(modelId, pagingFilter, queryingFilter, ct);
    }

    /// <summary>
    /// Forwards the lookup pair and paging to the data client, with a filter that sets only the
    /// mandant code.
    /// </summary>
    public async Task<IList<TModel>> GetDataReferencedByLookupAsync<TModel>(
        Guid modelId,
        KeyValuePair<string, Guid> keyValuePair,
        PagingFilter pagingFilter,
        string mandantCode,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult
    {
        var filter = new QueryingFilter
        {
            MandantCode = mandantCode,
        };

        return await DataServiceClient.GetDataReferencedByLookupAsync<TModel>(
            modelId: modelId,
            keyValuePair: keyValuePair,
            pagingFilter: pagingFilter,
            queryingFilter: filter,
            ct: ct);
    }

    /// <summary>
    /// Forwards the scalar key and value to the data client for filtering, again with a
    /// mandant-only querying filter.
    /// </summary>
    public async Task<IList<TModel>> GetDataFilteredByScalarAsync<TModel>(
        Guid modelId,
        KeyValuePair<string, Object> keyAndValue,
        PagingFilter pagingFilter,
        string mandantCode,
        CancellationToken ct = default)
        where TModel : DataServiceQueryResult
    {
        var filter = new QueryingFilter
        {
            MandantCode = mandantCode,
        };

        return await DataServiceClient.GetDataFilteredByScalarAsync<TModel>(
            modelId: modelId,
            keyAndValue: keyAndValue,
            pagingFilter: pagingFilter,
            queryingFilter: filter,
            ct: ct);
    }

    #endregion

    /// <summary>
    /// Delegates with a null externalId, so the filter restricts by mandant only.
    /// </summary>
    public async Task<JObject> GetDataAsJsonAsync(Guid modelId, PagingFilter pagingFilter, string mandantCode, CancellationToken ct = default)
    {
        return await GetDataAsJsonAsync(modelId, pagingFilter, mandantCode, null, ct);
    }

    public async Task<IList<JObject>> GetDataItemsAsJsonAsync(Guid modelId, PagingFilter pagingFilter, string mandantCode, string externalId, CancellationToken ct = default)
    {
        // Only a null externalId omits the ExternalId restriction; an empty string is still set on
        // the filter.
        var queryingFilter = externalId == null
                    ? new QueryingFilter
                    {
                        MandantCode = mandantCode
                    }
                    : new QueryingFilter
                    {
                        MandantCode = mandantCode,
                        ExternalId = externalId
                    };

        var rs = await DataServiceClient.GetDataAsStringAsync(modelId, pagingFilter, queryingFilter, ct);
        // The raw response is parsed as a collection envelope, and only its Items list is returned
        // to the caller.
        return JsonConvert.DeserializeObject<CollectionResult<JObject>>(rs).Items;
    }

    public async Task<JObject> GetDataAsJsonAsync(Guid modelId, PagingFilter pagingFilter, string mandantCode, string? externalId, CancellationToken ct = default)
    {
        var queryingFilter = externalId == null
            ? new QueryingFilter
            {
                MandantCode = mandantCode
            }
            : new QueryingFilter
            {
                MandantCode = mandantCode,
                ExternalId = externalId
            };

        var rs = await DataServiceClient.GetDataAsStringAsync(modelId, pagingFilter, queryingFilter, ct);
        // Unlike GetDataItemsAsJsonAsync, the whole response is returned as one JObject, including
        // any envelope around the items.
        return JsonConvert.DeserializeObject<JObject>(rs);
    }

    /// <summary>
    /// Enqueues records for a source through the edge client in one collection marked as complete
    /// data. The optional operationId lets the caller group this submission with other operations.
    /// The returned status carries the QueueItemId used for later polling.
    /// </summary>
    public async Task<EdgeEnqueueDataStatusModel> SendDataRecordsToDataServiceAsync(Guid sourceId, IList<EdgeDataRecord> dataRecords, Guid? operationId = null, CancellationToken ct = default)
    {
        var payload = new EdgeDataCollection<EdgeDataRecord>
        {
            IncompleteData = false,
            Items = dataRecords
        };

        EdgeEnqueueDataStatusModel status = null;
        string? logMessage = null;
        try 
        { 
            // A null operationId is passed through as a null string.
            status = await DataServiceEdgeClient.StartEnqueueDataAsync(sourceId.ToString(), operationId?.ToString(), payload, ct);
        }
        catch (ApiException apiException)
        {
            // API failures are rethrown as DataServiceConfigException carrying only the original
            // message; all other exceptions propagate unchanged.
            throw new DataServiceConfigException(apiException.Message);
        }
        catch(Exception)
        {
            throw;
        }

        // The operation id appears in the log line only when the returned status carries one.
        logMessage = string.IsNullOrEmpty(status.OperationId) 
            ? $"Data from '{sourceId}' was sent to data-service ([{dataRecords?.Count}], id:'{status.QueueItemId}')."
            : $"Data from '{sourceId}' was sent to data-service ([{dataRecords?.Count}], id:'{status.QueueItemId}', operationId: '{status.OperationId}').";

        Logger.LogInformation(logMessage);

        return status;
    }

    /// <summary>
    /// Polls the queue item every 500 ms, at most 10 times, so roughly five seconds plus request
    /// time. It stops early on Completed, Completed_With_Errors or Aborted. The returned status can
    /// still be non-terminal after the tenth poll, so callers must check Status. Polling uses the
    /// default cancellation token.
    /// </summary>
    public async Task<EdgeEnqueueDataStatusModel?> WaitForDataTransformationFinish(string queueItemId)
    {
        EdgeEnqueueDataStatusModel edgeEnqueueDataStatus = null;
        EdgeEnqueueDataStatus status = EdgeEnqueueDataStatus.Unknown;
        var cycleCounter = 0;

        // Starting from Unknown guarantees at least one status request before the loop can end.
        while (cycleCounter < 10 && !(status is EdgeEnqueueDataStatus.Completed or EdgeEnqueueDataStatus.Completed_With_Errors or EdgeEnqueueDataStatus.Aborted))
        {
            await Task.Delay(500);
            edgeEnqueueDataStatus = await GetStatusAsync(queueItemId);
            status = edgeEnqueueDataStatus.Status;
            cycleCounter++;
        }

        return edgeEnqueueDataStatus;
    }

    /// <summary>
    /// Pass-through to the data client's operating-log query with the caller's filter and paging.
    /// </summary>
    public Task<IList<OperatingLogModel>> GetLogsAsync(
        OperatingLogFilter operatingLogFilter, 
        PagingFilter pagingFilter, 
        CancellationToken ct = default)
    {
        return DataServiceClient.GetOperatingLogsAsync(operatingLogFilter, pagingFilter, ct);
    }

 
    /// <summary>
    /// Overload for a query record that supplies its own ExternalId, MandantCode and Id to the log
    /// entry.
    /// </summary>
    public Task<OperatingLogModelCreate> SendValidationResultToOperatingLogAsync<T>(T data, 
        IEnumerable<ValidationResult> validationResults,
        StatusSeverity severity,
        Guid? operationId = null,
        CancellationToken ct = default)
        where T : DataServiceQueryExtendedResult
    {
        return SendValidationResultToOperatingLogAsync(
            validationResults,
            severity,
            data.ExternalId,
            data.MandantCode,
            data.Id,
            operationId,
            ct);
    }

    /// <summary>
    /// Builds one validation log entry from the given results, sends it through the data client,
    /// and returns the entry it sent. Agent and source identifiers come from the cached
    /// configuration.
    /// </summary>
    public async Task<OperatingLogModelCreate> SendValidationResultToOperatingLogAsync(IEnumerable<ValidationResult> validationResults,
        StatusSeverity severity,
        string externalId,
        string mandantCode,
        DataServiceQueryId dsQueryId,
        Guid? operationId = null,
        CancellationToken ct = default)
    {
        var dataSourceId = IntegrationOptions.DataSourceId;
        var cached = await Cache.GetConfigurationAsync(ct);
        var dsAgent = cached.dataAgent;

        var validationErrorDetails = new List<string>();
        // Each result becomes one detail line. For example, message "Name is required" with
        // members Name and Code gives "Name is required (members: Name ,Code)". A null result
        // contributes an empty message and an empty member list.
        foreach (var validationResult in validationResults)
        {
            var memberNames = validationResult?.MemberNames ?? Array.Empty<string>();
            validationErrorDetails.Add(validationResult?.ErrorMessage + " (members: " + string.Join(" ,", memberNames) + ")");
        }

        // The publisher source id is taken from the external id; Guid.Parse below throws if that
        // part is not a GUID.
        var sourceId = new DataServiceQueryExternalId(externalId).SourceId;

        var result = new OperatingLogModelCreate
        {
            OperationId = operationId ?? Guid.NewGuid(),
            OperationType = OperationType.Validation,
            ActivityType = OperationActivityType.Validation,
            Severity = severity,
            SystemLevel = false,
            Message = "Record validation failed in DataAgent",
            Details = validationErrorDetails,
            CustomFields = new[]
            {
                new KeyValuePair<string, object>(Constants.DsOperatingLog.ModelId, dsQueryId.ModelId),
                new KeyValuePair<string, object>(Constants.DsOperatingLog.RecordId, dsQueryId.RecordId),
                new KeyValuePair<string, object>(Constants.DsOperatingLog.ExternalID, externalId),
                new KeyValuePair<string, object>(Constants.DsOperatingLog.MandantID, mandantCode)
            },
            AgentId = cached.dataAgent.Id,
            SourceId = cached.dataSource.Id,
            Source = dsAgent.Code,
            PublisherSourceId = Guid.Parse(sourceId)
        };

        await DataServiceClient.CreateOperatingLogItemAsync(result, ct);
        return result;
    }

    /// <summary>
    /// Runs data-annotation validation on each item with validateAllProperties set. It returns
    /// every item paired with its results, so valid items appear with an empty list. Attributes on
    /// nested objects are not checked by TryValidateObject.
    /// </summary>
    public IList<(T, IList<ValidationResult>)> ValidateData<T>(IList<T> dataForValidation)
    {
        var result = new List<(T, IList<ValidationResult>)>();
        foreach (var data in dataForValidation)
        {
            var validationResults = new List<ValidationResult>();
            var validationContext = new ValidationContext(data, null, null);
            Validator.TryValidateObject(data, validationContext, validationResults, validateAllProperties: true);
            result.Add((data, validationResults));
        }

        return result;
    }

    /// <summary>
    /// Logs only the items that have validation results, one awaited call at a time, all under one
    /// operation id. It returns true if at least one entry was sent and false when every item
    /// passed.
    /// </summary>
    public async Task<bool> SendValidationResultsAsync<T>(IList<(T data, IList<ValidationResult> validationResult)> validationResults,StatusSeverity severity, Guid? operationId = null, CancellationToken ct = default)
        where T : DataServiceQueryExtendedResult
    {
        var itemsLogged = false;
        operationId ??= Guid.NewGuid();
        foreach (var validationFailed in validationResults.Where(i => i.validationResult.Count != 0))
        {
            itemsLogged = true;
            await SendValidationResultToOperatingLogAsync(validationFailed.data, validationFailed.validationResult, severity, operationId, ct);
        }

        return itemsLogged;
    }

    /// <summary>
    /// Asks the metadata exchange provider to synchronize transformations for the source id in
    /// string form and returns the provider's result unchanged.
    /// </summary>
    public async Task<bool> SetupDataTransformationsAsync(Guid sourceId, CancellationToken ct = default)
    {
        return await DataServiceMetadataExchangeProvider.SynchronizeDataTransformationsAsync(sourceId.ToString());
    }
}
