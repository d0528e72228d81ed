/*
 * Declares one operation that synchronizes data transformations for a source id given as a string,
 * whereas the connector takes a Guid.
 */
namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;

public interface IDataServiceMetadataExchangeProvider
{
    Task<bool> SynchronizeDataTransformationsAsync(string sourceId, CancellationToken ct = default);
}
