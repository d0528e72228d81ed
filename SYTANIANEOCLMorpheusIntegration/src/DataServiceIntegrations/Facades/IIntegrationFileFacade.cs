/*
 * Declares create, update and delete of a file, each identified by a data model id and a data
 * record id and each returning a bool paired with a list of strings.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;

public interface IIntegrationFileFacade
{
    Task<(bool, IList<string>)> CreateFileAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default);

    Task<(bool, IList<string>)> UpdateFileAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default);

    Task<(bool, IList<string>)> DeleteFileAsync(Guid dataModelId, Guid dataRecordId, CancellationToken ct = default);
}
