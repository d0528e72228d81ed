using ALTEVO.Core.Persistence;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Repositories;

/// <summary>
/// Read-write access to lookup entities.
/// </summary>
public interface ILookupEntityRepository : IRepository<LookupEntity, string>, ILookupEntityReadOnlyRepository {
}
