/*
 * Routes data-record change events to the document facade or the file facade, chosen by the
 * event's data model id. Within that facade, the event's runtime subtype picks the create, update
 * or delete call. The public event method compares the id with the two query-result model ids and
 * hands off to one of two private helpers that share the same shape. Each helper resolves its
 * facade from the service provider at call time and returns the facade's success flag and schema
 * list unchanged.
 */
using ALTEVO.DataService.Events;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.DependencyInjection;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Services;

public class DataSynchronizationService : IDataSynchronizationService
{
    public DataSynchronizationService(IDataServiceIntegrationConnector connector, ILogger<DataSynchronizationService> logger,
        IServiceProvider serviceProvider)
    {
        Connector = connector;
        Logger = logger;
        ServiceProvider = serviceProvider;
    }

    protected IDataServiceIntegrationConnector Connector { get; }
    protected ILogger Logger { get; }
    protected IServiceProvider ServiceProvider { get; }

    public Task<bool> SynchronizeDataByApiAsync(Guid dataModelId, CancellationToken ct = default)
    {
        return Task.FromResult(false);
    }

    /// <summary>
    /// This method is not marked async, so an unsupported model id throws NotSupportedException
    /// straight from the call, not inside a returned task. A caller that stores the task before
    /// awaiting it therefore sees the exception at the call site.
    /// </summary>
    public Task<(bool Success, IList<string> Schemas)> SynchronizeDataByEventAsync(DataRecordEvent dataRecordEvent, CancellationToken ct = default)
    {
        var dataModelId = dataRecordEvent.DataModelId;

        if (dataModelId == DocumentQueryResult.DataIntegrationModelId)
            return SynchronizeDocumentByEventAsync(dataRecordEvent, ct);

        if (dataModelId == FileQueryResult.DataIntegrationModelId)
            return SynchronizeFileByEventAsync(dataRecordEvent, ct);

        throw new NotSupportedException($"DataModel '{dataRecordEvent.DataModelId}' isn't supported.");
    }

    private async Task<(bool Success, IList<string> Schemas)> SynchronizeDocumentByEventAsync(DataRecordEvent dataRecordEvent, CancellationToken ct)
    {
        // GetRequiredService throws InvalidOperationException when no IIntegrationDocumentFacade
        // is registered, so a missing registration shows up only once a document event arrives.
        var documentFacade = ServiceProvider.GetRequiredService<IIntegrationDocumentFacade>();

        switch (dataRecordEvent)
        {
            case DataRecordCreatedEvent:
                return await documentFacade.CreateDocumentAsync(dataRecordEvent.DataModelId, dataRecordEvent.DataRecordId, ct);
            case DataRecordUpdatedEvent:
                return await documentFacade.UpdateDocumentAsync(dataRecordEvent.DataModelId, dataRecordEvent.DataRecordId, ct);
            case DataRecordDeletedEvent:
                return await documentFacade.DeleteDocumentAsync(dataRecordEvent.DataModelId, dataRecordEvent.DataRecordId, ct);
        }

        // Reached for any other event subtype. Schemas is null here, so callers must check Success
        // before reading it.
        return (false, null);
    }

    private async Task<(bool Success, IList<string> Schemas)> SynchronizeFileByEventAsync(DataRecordEvent dataRecordEvent, CancellationToken ct)
    {
        var fileFacade = ServiceProvider.GetRequiredService<IIntegrationFileFacade>();

        switch (dataRecordEvent)
        {
            case DataRecordCreatedEvent:
                return await fileFacade.CreateFileAsync(dataRecordEvent.DataModelId, dataRecordEvent.DataRecordId, ct);
            case DataRecordUpdatedEvent:
                return await fileFacade.UpdateFileAsync(dataRecordEvent.DataModelId, dataRecordEvent.DataRecordId, ct);
            case DataRecordDeletedEvent:
                return await fileFacade.DeleteFileAsync(dataRecordEvent.DataModelId, dataRecordEvent.DataRecordId, ct);
        }

        return (false, null);
    }
}
