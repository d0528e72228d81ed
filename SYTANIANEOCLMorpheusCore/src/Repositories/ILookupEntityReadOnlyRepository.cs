/*
 * Read-only repository of LookupEntity keyed by string, adding a by-type query filtered by code
 * and optionally excluding inactive entries.
 */
using ALTEVO.Core.Persistence;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Repositories;

public interface ILookupEntityReadOnlyRepository : IReadOnlyRepository<LookupEntity, string> {
    IEnumerable<LookupEntity> GetAllByType(int lookupType, string code, bool excludeInactivebool = false);
}
