using ALTEVO.Core.Processing;

using SYTANIA.NEO.CL.Morpheus.Core.Entities;

namespace SYTANIA.NEO.CL.Morpheus.Core.Queries;

/// <summary>
/// Gets lookup enum by type and code.
/// </summary>
public class GetLookupEntityByTypeAndCodeQuery : IQuery<LookupEntity>
{
    /// <summary>
    /// Both values feed an exact-match lookup, so the code must match in case as well.
    /// </summary>
    public GetLookupEntityByTypeAndCodeQuery(int lookupType, string code)
    {
        LookupType = lookupType;
        Code = code;
    }

    public int LookupType { get; }

    public string Code { get; }
}
