using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;
using ALTEVO.DataService.Edge.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;

/// <summary>
/// Integration document client interface.
/// </summary>
public interface IIntegrationDocumentClient
{
    /// <summary>
    /// Gets integration options.
    /// </summary>
    IDataServiceIntegrationOptions Options { get; }
    
    /// <summary>
    /// Gets data service integration connector.
    /// </summary>
    IDataServiceIntegrationConnector DataServiceIntegrationConnector { get; }
    
    /// <summary>
    /// Sends documents to data service.
    /// </summary>
    /// <param name="documents">Collection of documents to send.</param>
    /// <param name="operationId">Operation Id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>Queue Item Id and Operation Id.</returns>
    public async Task<(string queueItemId, string operationId)> SendDocumentsAsync(IList<DocumentSource> documents, 
        string? operationId = null, CancellationToken ct = default)
    {
        // Every document is converted before the single send call, so one bad item fails the whole
        // batch and nothing is sent.
        var dataObjects = new List<EdgeDataRecord>();

        foreach (var item in documents)
        {
            var dataObject = PrepareDocumentSourceData(item);
            
            dataObjects.Add(dataObject);
        }

        // An empty or null operation id sends no id, which leaves the choice to the connector; a
        // non-empty value that is not a Guid makes Guid.Parse throw before anything is sent.
        var setOperationId = !string.IsNullOrEmpty(operationId) ? Guid.Parse(operationId) : (Guid?)null;

        var result = await DataServiceIntegrationConnector.SendDataRecordsToDataServiceAsync(Options.DataSourceId, dataObjects, 
            setOperationId, ct);

        // The queue item id is taken as non-null without a check, so a null from the connector
        // reaches the caller unflagged.
        return (result.QueueItemId!, result.OperationId);
    }

    /// <summary>
    /// Gets document.
    /// </summary>
    /// <param name="recordId">Record Id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>Document.</returns>
    public Task<DocumentQueryResult?> GetDocumentAsync(Guid recordId, CancellationToken ct = default) =>
        DataServiceIntegrationConnector.GetDataRecordAsContractAsync<DocumentQueryResult>(
            DocumentQueryResult.DataIntegrationModelId, recordId, ct);

    /// <summary>
    /// Gets document agenda.
    /// </summary>
    /// <param name="recordId">Record Id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>Document agenda.</returns>
    public Task<DocumentAgendaQueryResult?> GetDocumentAgendaAsync(Guid recordId, CancellationToken ct = default) =>
        DataServiceIntegrationConnector.GetDataRecordAsContractAsync<DocumentAgendaQueryResult>(
            DocumentAgendaQueryResult.DataIntegrationModelId, recordId, ct);

    /// <summary>
    /// Gets document state.
    /// </summary>
    /// <param name="recordId">Record Id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>Document state.</returns>
    public Task<DocumentStateQueryResult?> GetDocumentStateAsync(Guid recordId, CancellationToken ct = default) =>
        DataServiceIntegrationConnector.GetDataRecordAsContractAsync<DocumentStateQueryResult>(
            DocumentStateQueryResult.DataIntegrationModelId, recordId, ct);

    /// <summary>
    /// Gets folder.
    /// </summary>
    /// <param name="recordId">Record Id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>Folder.</returns>
    public Task<FolderQueryResult?> GetFolderAsync(Guid recordId, CancellationToken ct = default) =>
        DataServiceIntegrationConnector.GetDataRecordAsContractAsync<FolderQueryResult>(
            FolderQueryResult.DataIntegrationModelId, recordId, ct);

    /// <summary>
    /// ReferenceId falls back to the document's own Id when no ReferenceId is set; either value
    /// must be Guid text or the Guid constructor throws.
    /// </summary>
    private EdgeDataRecord PrepareDocumentSourceData(DocumentSource instance) =>
        new EdgeDataRecord
        {
            MandantCode = instance.OrganizationCode,
            EntityId = nameof(DocumentSource),
            RecordId = instance.Id,
            ReferenceId = instance.ReferenceId != null ? new Guid(instance.ReferenceId) : new Guid(instance.Id),
            IsDeleted = instance.Deleted,
            Data = instance.Deleted ? null : instance
        };
}
