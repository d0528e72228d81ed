/*
 * Declares create, update and delete of a document, each identified by a data model id and a data
 * record id and each returning a bool paired with a list of strings.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;

public interface IIntegrationDocumentFacade
{
    Task<(bool, IList<string>)> CreateDocumentAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default);

    Task<(bool, IList<string>)> UpdateDocumentAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default);

    Task<(bool, IList<string>)> DeleteDocumentAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default);
}
