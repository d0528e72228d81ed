/*
 * Finds application info by code or by predicate, Try-style, where a bool reports success and the
 * match comes out.
 */
using System;

namespace ALTEVO.Core.Persistence;

public interface IDbApplicationInfoResolver
{
    bool TryGetInfoByApplicationCode<T>(string applicationCode, out T applicationInfo)
        where T : IDbApplicationInfo;

    bool TryGetInfoByPredicate<T>(Func<T, bool> predicate, out T applicationInfo)
        where T : IDbApplicationInfo;
}
