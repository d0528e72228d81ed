/*
 * Carries the lookup type, optional code text and inactive-exclusion flag for a query returning a
 * collection of lookup entities; only Code can change after construction.
 */
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Processing;

using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Queries;

/// <summary>
/// Get all lookup entity by type query
/// </summary>
public class GetAllLookupEntitiesByTypeQuery : IQuery<CollectionResult<LookupEntity>>
{
    public GetAllLookupEntitiesByTypeQuery(int lookupType, string code, bool excludeInactive)
    {
        LookupType = lookupType;
        Code = code;
        ExcludeInactive = excludeInactive;
    }

    public int LookupType { get; }
    public string Code { get; set; }
    public bool ExcludeInactive { get; }
}
