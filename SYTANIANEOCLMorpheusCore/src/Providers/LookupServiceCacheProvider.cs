/*
 * Caches lookup entities per type and code pair in a concurrent dictionary, with internal calls to
 * store, find and clear entries.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Entities;

using System.Collections.Concurrent;

namespace SYTANIA.NEO.CL.Morpheus.Core.Providers;

public class LookupServiceCacheProvider
{
    private ConcurrentDictionary<(int LookupType, string code), LookupEntity> Cache { get; } = new();

    internal void SetLookupEntityResult((int LookupType, string code) key, LookupEntity result)
    {
        // TryAdd keeps the first entity stored for a key, so a later result for the same pair is
        // ignored until ResetCache.
        Cache.TryAdd(key, result);
    }

    internal bool TryGetLookupEntityResult((int LookupType, string code) key, out LookupEntity result)
    {
        if (Cache.TryGetValue(key, out var cachedResult))
        {
            result = cachedResult;
            return true;
        }

        result = null;
        return false;
    }

    internal void ResetCache()
    {
        Cache.Clear();
    }
}
