/*
 * Declares one operation that takes an IntegrationProcessQueue entity and asynchronously returns
 * an IntegrationProcessQueue entity.
 */
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Services;

public interface IIntegrationProcessService
{
    Task<IntegrationProcessQueue> TryAddIntegrationProcessAsync(
        IntegrationProcessQueue entity,
        CancellationToken ct = default);
}
