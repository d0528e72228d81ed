/*
 * Repository for IntegrationQueueInfo documents with string keys, backed by MongoDB. All of its
 * behaviour comes from MongoRepository, which receives the tenant database context.
 */
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Multitenancy.MongoDb;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Repositories;

namespace SYTANIA.NEO.CL.Morpheus.Integration.MongoDb.Repositories;

public class IntegrationQueueInfoRepository : MongoRepository<IntegrationQueueInfo, string>, IIntegrationQueueInfoRepository
{
    public IntegrationQueueInfoRepository(ITenantDbContext dbContext)
        : base(dbContext)
    {
    }
}
