/*
 * Repositories for IntegrationQueueInfo entries keyed by string; the skip handler deletes an entry
 * by process id under the owner tenant.
 */
using ALTEVO.Core.Persistence;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Repositories;

public interface IIntegrationQueueInfoReadOnlyRepository : IReadOnlyRepository<IntegrationQueueInfo, string>
{
}

public interface IIntegrationQueueInfoRepository : IRepository<IntegrationQueueInfo, string>, IIntegrationQueueInfoReadOnlyRepository
{
}
