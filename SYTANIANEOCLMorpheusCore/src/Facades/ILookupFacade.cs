/*
 * Contract for reading lookups: all lookups of one type filtered by code and active state, the
 * names of every lookup type, or one lookup by type and code.
 */
using ALTEVO.Core.Paging.Contracts;
using SYTANIA.NEO.CL.Morpheus.Core.Models;

namespace SYTANIA.NEO.CL.Morpheus.Core.Facades;

public interface ILookupFacade {
    Task<CollectionResult<LookupModel>> GetAllLookupsByTypeAsync(int lookupType, string code, bool excludeInactive, CancellationToken ct = default);
    Task<CollectionResult<string>> GetAllLookupTypesAsync(CancellationToken ct = default);
    Task<LookupModel> GetLookupAsync(int lookupType, string lookupCode, CancellationToken ct = default);
}
