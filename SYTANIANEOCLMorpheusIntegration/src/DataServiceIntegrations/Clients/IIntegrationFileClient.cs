using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceDataModels.DocumentManagementSystem;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;
using ALTEVO.DataService.Edge.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;

/// <summary>
/// Integration file client interface.
/// </summary>
public interface IIntegrationFileClient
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
    /// Sends files to data service.
    /// </summary>
    /// <param name="files">Collection of files to send.</param>
    /// <param name="operationId">Operation Id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>Queue Item Id and Operation Id.</returns>
    public async Task<(string queueItemId, string operationId)> SendFilesAsync(IList<FileSource> files, 
        string? operationId = null, CancellationToken ct = default)
    {
        // Conversion of every file happens before the one send, so an invalid Id aborts the whole
        // batch.
        var dataObjects = new List<EdgeDataRecord>();

        foreach (var item in files)
        {
            var dataObject = PrepareDocumentSourceData(item);
            
            dataObjects.Add(dataObject);
        }

        // A non-empty operation id that is not a Guid throws here; null or empty sends none.
        var setOperationId = !string.IsNullOrEmpty(operationId) ? Guid.Parse(operationId) : (Guid?)null;

        var result = await DataServiceIntegrationConnector.SendDataRecordsToDataServiceAsync(Options.DataSourceId, dataObjects, 
            setOperationId, ct);

        return (result.QueueItemId!, result.OperationId);
    }
    
    /// <summary>
    /// Gets file.
    /// </summary>
    /// <param name="recordId">Record Id.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>File.</returns>
    public Task<FileQueryResult?> GetFileAsync(Guid recordId, CancellationToken ct = default) =>
        DataServiceIntegrationConnector.GetDataRecordAsContractAsync<FileQueryResult>(
            FileQueryResult.DataIntegrationModelId, recordId, ct);

    /// <summary>
    /// Files always use their own Id as ReferenceId, so Id must be Guid text or the Guid
    /// constructor throws.
    /// </summary>
    private EdgeDataRecord PrepareDocumentSourceData(FileSource instance) =>
        new EdgeDataRecord
        {
            MandantCode = instance.OrganizationCode,
            EntityId = nameof(FileSource),
            RecordId = instance.Id,
            ReferenceId = new Guid(instance.Id),
            IsDeleted = instance.Deleted,
            Data = instance.Deleted ? null : instance
        };
}
