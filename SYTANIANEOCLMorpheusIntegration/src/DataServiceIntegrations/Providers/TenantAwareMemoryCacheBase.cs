/*
 * Base for caches that keep values in a shared IMemoryCache. Keys are scoped by the concrete type
 * name and either the current tenant (Shared) or one master scope (Master). The prefixes are fixed
 * at construction, from a tenant context or a runtime context. If no tenant is found, any later
 * Shared access throws. GetOrCreateAsync runs the factory for a key under a SemaphoreSlim that is
 * itself stored in the cache under a "lock_" key. RemoveItem takes that same semaphore, and
 * RemoveLock drops and disposes it.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Multitenancy;
using ALTEVO.Core.Multitenancy.Contracts;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;

public abstract class TenantAwareMemoryCacheBase
{
    protected TenantAwareMemoryCacheBase(
        ILogger logger,
        IMemoryCache cache,
        ITenantContext tenantContext,
        TimeSpan? cacheLockTimeout = null)
    {
        Logger = logger;
        MemoryCache = cache;
        TenantContext = tenantContext;

        // An invalid tenant context leaves TenantCachePrefix null. For example, type Foo with
        // tenant t1 gives "Foo-t1".
        if (tenantContext.IsTenantValid)
        {
            TenantCachePrefix = $"{GetType().Name}-{tenantContext.TenantId}";
        }

        MasterCachePrefix = $"{GetType().Name}-Master";

        CacheLockTimeout = cacheLockTimeout ?? TimeSpan.FromMinutes(1);
    }

    protected TenantAwareMemoryCacheBase(
        ILogger logger,
        IMemoryCache cache,
        IRuntimeContext runtimeContext,
        TimeSpan? cacheLockTimeout = null)
    {
        Logger = logger;
        MemoryCache = cache;
        RuntimeContext = runtimeContext;

        // Same rule as the tenant-context constructor. A missing Security object or an unresolved
        // tenant id leaves the tenant prefix null.
        if (runtimeContext.Security != null && runtimeContext.Security.TryGetTenantId(out var tenantId))
        {
            TenantCachePrefix = $"{GetType().Name}-{tenantId}";
        }

        MasterCachePrefix = $"{GetType().Name}-Master";

        CacheLockTimeout = cacheLockTimeout ?? TimeSpan.FromMinutes(1);
    }

    protected ILogger Logger { get; }

    protected IMemoryCache MemoryCache { get; }

    /// <summary>
    /// Each constructor sets only one of RuntimeContext and TenantContext; the other stays null.
    /// </summary>
    protected IRuntimeContext RuntimeContext { get; }

    protected ITenantContext TenantContext { get; }

    protected string MasterCachePrefix { get; }

    protected string TenantCachePrefix { get; }

    protected TimeSpan CacheLockTimeout { get; }

    protected string GetCacheKey(string itemKey, DataAccessLevel accessLevel)
    {
        switch (accessLevel)
        {
            case DataAccessLevel.Shared:
                if (TenantCachePrefix == null)
                {
                    throw new InvalidOperationException("Tenant context isn't valid.");
                }

                // For example, prefix "Foo-t1" and item "DsConfig" give "Foo-t1_DsConfig".
                return $"{TenantCachePrefix}_{itemKey}";
            case DataAccessLevel.Master:
                return $"{MasterCachePrefix}_{itemKey}";
            default:
                throw new ArgumentException($"DataAccessLevel '{accessLevel}' isn't valid.");
        }
    }

    protected string GetCacheLockKey(string itemKey, DataAccessLevel accessLevel)
    {
        return $"lock_{GetCacheKey(itemKey, accessLevel)}";
    }

    /// <summary>
    /// Checks the cache without locking first. On a miss it takes the per-key semaphore and calls
    /// MemoryCache.GetOrCreateAsync, which checks again, so callers that waited get the value the
    /// first caller stored. If WaitAsync times out after CacheLockTimeout (one minute by default),
    /// acquired is false and the factory runs anyway without holding the lock.
    /// </summary>
    protected async Task<TItem> GetOrCreateAsync<TItem>(string itemKey, DataAccessLevel accessLevel, Func<ICacheEntry, Task<TItem>> factory)
    {
        var cacheKey = GetCacheKey(itemKey, accessLevel);

        if (!MemoryCache.TryGetValue(cacheKey, out TItem value))
        {
            var lockCacheKey = GetCacheLockKey(itemKey, accessLevel);

            // Get semaphore.
            var exclusiveLock = MemoryCache.GetOrCreate(lockCacheKey, entry =>
            {
                // Sliding expiry evicts an idle semaphore after CacheLockTimeout; a later miss
                // creates a new one.
                entry.SetSlidingExpiration(CacheLockTimeout);

                return new SemaphoreSlim(1, 1);
            });

            // Aquire lock.
            var acquired = await exclusiveLock.WaitAsync(CacheLockTimeout);

            try
            {
                // Create or get item.
                value = await MemoryCache.GetOrCreateAsync(cacheKey, factory);
            }
            catch (Exception ex)
            {
                // Failures are logged with the full cache key and rethrown. The finally block
                // still releases the semaphore.
                Logger.LogError(ex, $"Loading cache failed. (key: '{cacheKey}')");

                throw;
            }
            finally
            {
                // Release lock.
                if (acquired) exclusiveLock.Release();
            }
        }

        return value;
    }

    protected void RemoveItem(string itemKey, DataAccessLevel accessLevel)
    {
        var cacheKey = GetCacheKey(itemKey, accessLevel);
        var lockCacheKey = GetCacheLockKey(itemKey, accessLevel);

        // With no cached semaphore (never loaded, or evicted), the item is removed without
        // locking.
        if (MemoryCache.TryGetValue(lockCacheKey, out SemaphoreSlim exclusiveLock))
        {
            // Aquire lock.
            var acquired = exclusiveLock.Wait(CacheLockTimeout);

            try
            {
                // Remove item.
                MemoryCache.Remove(cacheKey);
            }
            finally
            {
                // Release lock.
                if (acquired) exclusiveLock.Release();
            }
        }
        else
        {
            // No locking.

            // Remove item.
            MemoryCache.Remove(cacheKey);
        }
    }

    /// <summary>
    /// Returns true only when a semaphore existed. It is removed from the cache and disposed, and
    /// the next miss in GetOrCreateAsync creates a fresh one.
    /// </summary>
    protected bool RemoveLock(string itemKey, DataAccessLevel accessLevel)
    {
        var result = false;

        var lockCacheKey = GetCacheLockKey(itemKey, accessLevel);

        if (MemoryCache.TryGetValue(lockCacheKey, out SemaphoreSlim exclusiveLock))
        {
            result = true;

            MemoryCache.Remove(lockCacheKey);
            exclusiveLock.Dispose();
        }

        return result;
    }
}
