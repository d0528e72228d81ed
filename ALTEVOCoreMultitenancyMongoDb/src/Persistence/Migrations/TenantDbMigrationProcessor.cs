/*
 * Runs MongoDB migrations for a tenant database and for each hosted application stored in it, and
 * records completed runs in the memory cache so each runs once per cache key.
 * ExecuteTenantMigrationsAsync drives the whole pass: in fresh DI scopes it sets the tenant and
 * application holders, obtains a scope-local tenant context, and hands it to the single-database
 * methods. Those methods key the cache on the database name, plus the collection prefix for an
 * application, and delegate the work to the base RunDatabaseMigrationAsync.
 */
using ALTEVO.Core.Multitenancy.MongoDb;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using MongoDB.Driver;
using System;
using System.Collections.Generic;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Multitenancy.Persistence.Migrations
{
    public class TenantDbMigrationProcessor : DbMigrationProcessor, ITenantDbMigrationProcessor
    {
        public TenantDbMigrationProcessor(IMemoryCache cache, ILogger<IDbMigrationProcessor> logger) : base(cache, logger)
        {
        }

        private string GetCacheKey(string databaseName)
        {
            return nameof(TenantDbMigrationProcessor) + "_" + databaseName;
        }

        private string GetCacheKeyOfApplication(string databaseName, string appDbPrefix)
        {
            return $"{nameof(TenantDbMigrationProcessor)}_{databaseName}_{appDbPrefix}";
        }

        public async Task ExecuteTenantMigrationsAsync(IServiceProvider provider, ITenantDbContext dbContext, ClaimsPrincipal user, CancellationToken ct)
        {
            // The "4Apps_" prefix keeps this whole-pass entry apart from the per-database entry of
            // ExecuteTenantMigrationAsync. For database "ASP-t1" the keys are
            // "TenantDbMigrationProcessor_4Apps_ASP-t1" and "TenantDbMigrationProcessor_ASP-t1".
            string cacheKey = GetCacheKey("4Apps_" + dbContext.DatabaseName);
            await Cache.GetOrCreateAsync(cacheKey, async key =>
            {
                var info = dbContext.TenantContext; // tenant info
                IEnumerable<string> hostedAppCollectionNamePrefixes;
                using (var providerScope = provider.CreateScope())
                {
                    var tenantContextHolder = providerScope.ServiceProvider.GetRequiredService<ITenantContextHolder>();

                    // The holders are filled before the scope's tenant context is resolved below,
                    // so the context comes from a scope already pointed at this tenant; keep this
                    // order.
                    tenantContextHolder.TenantContext = info; // set tenant info

                    var applicationInfoHolder = providerScope.ServiceProvider.GetRequiredService<MongoDbApplicationInfoHolder>();
                    applicationInfoHolder.SetInfo(null); // no app tenant info

                    var dbContextOfScope = GetCurrentDbContext(providerScope.ServiceProvider, dbContext.GetType());
                    await ExecuteTenantMigrationAsync(providerScope.ServiceProvider, dbContextOfScope, user, ct);

                    // Prefixes are read from the caller's context, not the scope's, after the
                    // tenant migration has finished.
                    hostedAppCollectionNamePrefixes = dbContext.GetCollectionNamePrefixesOfApplications();
                }

                // run migration of each hosted apps that are stored in this tenant db
                if (hostedAppCollectionNamePrefixes != null)
                {
                    foreach (var hostedAppColNamePrefix in hostedAppCollectionNamePrefixes)
                    {
                        // Each application gets its own scope, so its application info and context
                        // don't carry over into the next iteration.
                        using (var scope = provider.CreateScope())
                        {
                            var tenantHolder = scope.ServiceProvider.GetRequiredService<ITenantContextHolder>();
                            tenantHolder.TenantContext = info;

                            var resolver = scope.ServiceProvider.GetRequiredService<ALTEVO.Core.Persistence.IDbApplicationInfoResolver>();
                            // Matching is case-insensitive; a prefix with no registered
                            // application is skipped without error.
                            if (resolver.TryGetInfoByPredicate<ALTEVO.Core.Persistence.MongoDb.IMongoDbApplicationInfo>(x => string.Equals(x.CollectionNamePrefix, hostedAppColNamePrefix, StringComparison.OrdinalIgnoreCase), out var appInfo))
                            {
                                var appInfoHolder = scope.ServiceProvider.GetRequiredService<MongoDbApplicationInfoHolder>();
                                appInfoHolder.SetInfo(appInfo);

                                var dbContextOfScope2 = GetCurrentDbContext(scope.ServiceProvider, dbContext.GetType());
                                // This call has its own cache entry per database and prefix, so an
                                // application already migrated through another path isn't run
                                // again.
                                await ExecuteTenantOnDemandMigrationForApplicationAsync(scope.ServiceProvider, dbContextOfScope2, user, ct);
                            }
                        }
                    }
                }
                // The cached value itself is unused; the presence of the entry marks the pass as
                // done.
                return true;
            });
        }

        public async Task ExecuteTenantOnDemandMigrationForApplicationAsync(IServiceProvider provider, ITenantDbContext dbContext, ClaimsPrincipal user, CancellationToken ct)
        {
            if (dbContext == null) throw new ArgumentNullException(nameof(dbContext));
            // Only applications with valid info are migrated; otherwise the call returns without
            // touching the cache.
            if (dbContext.ApplicationInfo != null && dbContext.ApplicationInfo.IsValid)
            {
                // For example, database "ASP-t1" and prefix "crm" give
                // "TenantDbMigrationProcessor_ASP-t1_crm".
                string cacheKey = GetCacheKeyOfApplication(dbContext.DatabaseName, dbContext.ApplicationInfo.CollectionNamePrefix);
                await Cache.GetOrCreateAsync(cacheKey, async key =>
                {
                    // run database migration
                    IMongoCollection<MigrationHistoryItem> migrationHistoryCollection = dbContext.GetCollection<MigrationHistoryItem>();
                    await RunDatabaseMigrationAsync(provider, dbContext, user, migrationHistoryCollection, ct);
                    return true;
                });
            }
        }

        public Task ExecuteTenantMigrationAsync(IServiceProvider provider, ITenantDbContext dbContext, ClaimsPrincipal user, CancellationToken ct)
        {
            if (dbContext == null) throw new ArgumentNullException(nameof(dbContext));
            string cacheKey = GetCacheKey(dbContext.DatabaseName);
            return Cache.GetOrCreateAsync(cacheKey, async key =>
            {
                // run database migration
                IMongoCollection<MigrationHistoryItem> migrationHistoryCollection = dbContext.GetCollection<MigrationHistoryItem>();
                await RunDatabaseMigrationAsync(provider, dbContext, user, migrationHistoryCollection, ct);
                return true;
            });
        }

        /// <summary>
        /// GetService returns null when no ITenantDbContext is registered in the scope. The
        /// fallback asks the scope's IRepoFactory for the original type, which throws if that
        /// factory already holds a context of another type.
        /// </summary>
        internal static ITenantDbContext GetCurrentDbContext(IServiceProvider sp, Type originalType)
        {
            var dbContext = sp.GetService<ITenantDbContext>();
            if (dbContext == null)
            {
                // not initialized, so create a new one
                var repoFactory = sp.GetRequiredService<IRepoFactory>();
                dbContext = repoFactory.GetOrCreateTenantDbContextByType(originalType);
            }
            return dbContext;
        }
    }
}
