/*
 * Declares two ways to synchronize data: by data model id through the API, or from a
 * DataRecordEvent, which returns a Success flag together with a list of schemas.
 */
using ALTEVO.DataService.Events;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Services;

public interface IDataSynchronizationService
{
    Task<bool> SynchronizeDataByApiAsync(Guid dataModelId, CancellationToken ct = default);

    Task<(bool Success, IList<string> Schemas)> SynchronizeDataByEventAsync(DataRecordEvent dataRecordEvent,
        CancellationToken ct = default);
}
