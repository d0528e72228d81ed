/*
 * Read-only and read-write repositories for IntegrationProcessQueue records keyed by string; the
 * skip handler loads and updates records through the read-write one.
 */
using ALTEVO.Core.Persistence;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Repositories;

public interface IIntegrationProcessQueueReadOnlyRepository : IReadOnlyRepository<IntegrationProcessQueue, string>
{
}

public interface IIntegrationProcessQueueRepository : IRepository<IntegrationProcessQueue, string>, IIntegrationProcessQueueReadOnlyRepository
{
}
