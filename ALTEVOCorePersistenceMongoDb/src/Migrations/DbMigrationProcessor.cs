/*
 * Runs MongoDB migrations once per database and once per hosted application, and stores a true
 * marker in IMemoryCache so later calls skip the work. ExecuteMigrationsAsync first migrates the
 * base database with no application info. It then reads the collection name prefixes of hosted
 * applications from the base context and, for each prefix with matching application info, runs
 * that application's migrations in a fresh scope. RunDatabaseMigrationAsync holds a per-database
 * semaphore, collects handlers from DI and passes each one to ExecuteHandlerAsync.
 * ExecuteHandlerAsync uses the history collection to skip handlers that already succeeded and to
 * detect runs still in progress.
 */
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using MongoDB.Driver;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations;

public class DbMigrationProcessor : IDbMigrationProcessor
{
    /// <summary>
    /// A static lock object, shared by every instance, that guards creation of the per-database
    /// semaphores stored in the cache.
    /// </summary>
    private static readonly object SemaphoreLckObj = new object();

    public DbMigrationProcessor(IMemoryCache cache, ILogger<IDbMigrationProcessor> logger)
    {
        Cache = cache;
        Logger = logger;
    }

    protected IMemoryCache Cache { get; }
    protected ILogger Logger { get; }

    // by database name
    private string GetCacheKey(string databaseName)
    {
        // For example, "Sales" gives "DbMigrationProcessor_Sales". The semaphore key adds "_lck"
        // to this.
        string cacheKey = "DbMigrationProcessor_" + databaseName;
        return cacheKey;
    }

    private string GetCacheKeyOfApplication(string databaseName, string appDbPrefix)
    {
        // For example, database "Sales" with prefix "crm" gives "DbMigrationProcessor_Sales_crm".
        string cacheKey = $"{nameof(DbMigrationProcessor)}_{databaseName}_{appDbPrefix}";
        return cacheKey;
    }

    public async Task ExecuteMigrationsAsync(IServiceProvider provider, MongoDbConnectionOptions options, ClaimsPrincipal user, CancellationToken ct)
    {
        // The "4Apps_" part keeps this key apart from the one ExecuteMigrationAsync uses for the
        // same database name. Once the factory has run, later calls return without doing any work.
        string cacheKey = GetCacheKey("4Apps_" + options.DatabaseName);

        //inner class of a tenant within an app host where the database is fixed named ("4Apps_" prefix is static)
        await Cache.GetOrCreateAsync(cacheKey, async key =>
        {
            // A new scope gets a new scoped holder. Setting it to null makes the base context
            // carry no application info.
            using var scope = provider.CreateScope();
            var resolver = scope.ServiceProvider.GetRequiredService<MongoDbApplicationInfoHolder>();
            resolver.SetInfo(null);

            var baseDbContext = new DbContextFactory(scope.ServiceProvider).CreateDbContext<DbContext>(options);
            await ExecuteMigrationAsync(scope.ServiceProvider, baseDbContext, user, ct);
            // The prefixes are read after the base migrations have run, so they come from the
            // migrated base database.
            var listColNamePrefixOfApplications = baseDbContext.GetCollectionNamePrefixesOfApplications();

            if (listColNamePrefixOfApplications != null)
                foreach (var hostedAppColNamePrefix in listColNamePrefixOfApplications)
                {
                    // Each application gets its own scope, so its holder and its context do not
                    // share state with other applications.
                    using var scopeOfApp = provider.CreateScope();
                    // Prefixes are compared ignoring case. A prefix with no matching application
                    // info is skipped without error.
                    var resolverDbApp = scopeOfApp.ServiceProvider.GetRequiredService<IDbApplicationInfoResolver>();

                    //aplicamos la migracion por app hospedada
                    if (resolverDbApp.TryGetInfoByPredicate<IMongoDbApplicationInfo>(a => string.Equals(a.CollectionNamePrefix, hostedAppColNamePrefix, StringComparison.OrdinalIgnoreCase), out var foundedAppInfo))
                    {
                        var resolverDbAppOfScope = scopeOfApp.ServiceProvider.GetRequiredService<MongoDbApplicationInfoHolder>();
                        resolverDbAppOfScope.SetInfo(foundedAppInfo);
                        // The context is created after SetInfo, so anything in this scope that
                        // resolves IMongoDbApplicationInfo gets the application info that was
                        // found.
                        var dbContextOfApp = new DbContextFactory(scopeOfApp.ServiceProvider).CreateDbContext<DbContext>(options);
                        await ExecuteOnDemandMigrationForApplicationAsync(scopeOfApp.ServiceProvider, dbContextOfApp, user, ct);
                    }
                }
            return true;
        });
    }

    public async Task ExecuteOnDemandMigrationForApplicationAsync(IServiceProvider provider, IDbContext dbContext, ClaimsPrincipal user, CancellationToken ct)
    {
        // A null dbContext is rejected. A context whose ApplicationInfo is null or not valid is
        // passed over without running anything.
        if (dbContext == null) throw new ArgumentNullException(nameof(dbContext));

        if (dbContext.ApplicationInfo != null && dbContext.ApplicationInfo.IsValid)
        {
            string cacheKey = GetCacheKeyOfApplication(dbContext.DatabaseName, dbContext.ApplicationInfo.CollectionNamePrefix);

            // The cache key combines the database name and the application prefix, so each
            // application in a database is migrated once.
            await Cache.GetOrCreateAsync(cacheKey, async key =>
            {
                var migrationHistoryCollection = dbContext.GetCollection<MigrationHistoryItem>();
                await RunDatabaseMigrationAsync(provider, dbContext, user, migrationHistoryCollection, ct);

                return true;
            });
        }
    }

    public async Task ExecuteMigrationAsync(IServiceProvider provider, IDbContext dbContext, ClaimsPrincipal user, CancellationToken ct)
    {
        if (dbContext == null) throw new ArgumentNullException(nameof(dbContext));

        // This key uses only the database name. ExecuteMigrationsAsync calls this method for the
        // base context.
        string cacheKey = GetCacheKey(dbContext.DatabaseName);

        await Cache.GetOrCreateAsync(cacheKey, async key =>
        {
            var migrationHistoryCollection = dbContext.GetCollection<MigrationHistoryItem>();
            await RunDatabaseMigrationAsync(provider, dbContext, user, migrationHistoryCollection, ct);

            return true;
        });
    }

    protected async Task RunDatabaseMigrationAsync<TDbContext>(IServiceProvider provider, TDbContext dbContext,
        ClaimsPrincipal user,
        IMongoCollection<MigrationHistoryItem> migrationCollection, CancellationToken ct)
        where TDbContext : IDbContext
    {
        // This key is per database, so base and application runs against the same database wait
        // for each other. MemoryCache's GetOrCreateAsync does not stop two callers from running
        // the factory at the same time; this lock and the history records cover that case.
        string semaphoreCacheKey = GetCacheKey(dbContext.DatabaseName) + "_lck";
        // The fast path reads the cached semaphore without locking. Only a miss takes the static
        // monitor, and GetOrCreate inside it makes sure just one semaphore is created per key.
        if (!Cache.TryGetValue<SemaphoreSlim>(semaphoreCacheKey, out var exclusiveLock))
        {
            Monitor.Enter(SemaphoreLckObj);
            try 
            {  
                exclusiveLock = Cache.GetOrCreate(semaphoreCacheKey, entry =>
                {
                    var o = new SemaphoreSlim(1, 1);
                    entry.SetValue(o)
                        .SetAbsoluteExpiration(TimeSpan.FromDays(1));
                    return o;
                });
            }
            finally
            {
                Monitor.Exit(SemaphoreLckObj);
            }
        }

        // The wait does not take ct, so a caller stays blocked until the current holder releases
        // the semaphore.
        await exclusiveLock.WaitAsync();
        try
        {
            //--------------------------------
            // INIT
            //--------------------------------

            InitializeMigrationHistory(migrationCollection);

            // The query is lazy and is enumerated by the foreach below.
            var handlers = GetMigrations<TDbContext>(provider);

            //--------------------------------
            // PROCESSING
            //--------------------------------

            foreach (var handler in handlers)
            {
                await ExecuteHandlerAsync(handler, migrationCollection, provider, dbContext, user, ct);
            }
        }
        catch (Exception ex)
        {
            // The error is logged and then rethrown, so the cache factory fails and the caller
            // sees the exception.
            Logger.LogError(ex, "Database " + dbContext.DatabaseName + " migration failed.");
            throw;
        }
        finally
        {
            // Released in finally, so a failing migration does not leave the database locked.
            exclusiveLock.Release();
        }
    }

    private void InitializeMigrationHistory(IMongoCollection<MigrationHistoryItem> collection)
    {
        // Ensures an ascending index named "IX_Code" on Code, which speeds up the per-handler
        // lookup. It runs on every pass.
        collection.Indexes.CreateOne(new CreateIndexModel<MigrationHistoryItem>(Builders<MigrationHistoryItem>.IndexKeys
            .Ascending(r => r.Code), new CreateIndexOptions
        {
            Name = $"IX_{nameof(MigrationHistoryItem.Code)}"
        }));
    }

    protected IEnumerable<IMigrationHandler> GetMigrations<TDbContext>(IServiceProvider provider)
        where TDbContext : IDbContext
    {
        var dataMigrationHandlers = provider.GetServices<IDataMigration<TDbContext>>()
            .Select(r => (workType: 0, handler: (IMigrationHandler)r));

        var indexMigrationHandlers = provider.GetServices<IIndexMigration<TDbContext>>()
            .Select(r => (workType: 1, handler: (IMigrationHandler)r));

        var dataSeedMigrationHandlers = provider.GetServices<IDataSeedMigration<TDbContext>>()
            .Select(r => (workType: 2, handler: (IMigrationHandler)r));

        var allHandlers = new List<(int workType, IMigrationHandler handler)>();
        allHandlers.AddRange(dataMigrationHandlers);
        allHandlers.AddRange(indexMigrationHandlers);
        allHandlers.AddRange(dataSeedMigrationHandlers);

        // Handlers are ordered by Position, and the kind breaks ties: data (0), then index (1),
        // then seed (2). For example, a seed at Position 0, an index at 1 and a data handler at 1
        // run as seed, data, index.
        var handlers = allHandlers
            .OrderBy(r => r.handler.Position)
            .ThenBy(r => r.workType)
            .Select(r => r.handler);

        return handlers;
    }

    protected async Task ExecuteHandlerAsync<TDbContext>(IMigrationHandler handler,
        IMongoCollection<MigrationHistoryItem> migrationCollection,
        IServiceProvider provider,
        TDbContext dbContext, ClaimsPrincipal user, CancellationToken ct)
        where TDbContext : IDbContext
    {
        string handlerCode = handler.Code;
        var historyRecord = migrationCollection
            .Find(r => r.Code == handlerCode)
            .FirstOrDefault();

        // A record that succeeded is skipped. A record with no End means another run started it
        // and has not finished, so this call throws. A finished record that did not succeed is
        // retried.
        if (historyRecord != null)
        {
            if (historyRecord.IsSuccess)
                return;

            if (historyRecord.End == null)
                throw new MigrationException($"The migration '{historyRecord.Code}' is in progress right now. Please wait while the database migration is complete and try again. The migration started in {historyRecord.Start}.");
        }

        if (historyRecord == null)
        {
            // The first run of a handler inserts a new record with a new GUID id and Start set to
            // now.
            historyRecord = new MigrationHistoryItem(Guid.NewGuid().ToString(), user, handlerCode);
            migrationCollection.InsertOne(historyRecord, new InsertOneOptions(), ct);
        }
        else
        {
            // Clearing End marks the record as in progress again, so a concurrent run sees it and
            // stops.
            historyRecord.End = null;
            historyRecord.Error = null;
            historyRecord.ErrorMessage = null;
            migrationCollection.FindOneAndReplace(r => r.Code == historyRecord.Code, historyRecord);
        }

        try
        {
            // A handler that implements more than one interface is sent to the first case that
            // matches, checked in the order data, index, seed.
            switch (handler as IMigrationHandler)
            {
                case IDataMigration<TDbContext> dataMigrationHandler:
                    await ExecuteDataMigrationAsync(provider, dbContext, user, dataMigrationHandler, ct);
                    break;
                case IIndexMigration<TDbContext> indexMigrationHandler:
                    await ExecuteIndexMigrationAsync(provider, dbContext, user, indexMigrationHandler, ct);
                    break;

                case IDataSeedMigration<TDbContext> dataSeedMigrationHandler:
                    await ExecuteDataSeedMigrationAsync(provider, dbContext, user, dataSeedMigrationHandler, ct);
                    break;
                default:
                    throw new NotSupportedException($"Unsupported migration handler type '{handler.GetType().FullName}'");
            }

            // This changes the record only in memory. The finally block writes it to the database.
            historyRecord.MarkAsReleased(user);
        }
        catch (Exception ex)
        {
            // The error is stored and written before being wrapped. Finally then sets End and
            // writes again, so the record ends up finished but not successful, and the next run
            // retries it.
            historyRecord.Error = ex.ToString();
            historyRecord.ErrorMessage = ex.Message;
            migrationCollection.FindOneAndReplace(r => r.Code == historyRecord.Code, historyRecord);
            throw new MigrationException($"The migration '{historyRecord.Code}' was failed. {ex.Message}", ex);
        }
        finally
        {
            // End is set on both success and failure. Only a record that is still running keeps
            // End null.
            historyRecord.End = DateTime.UtcNow;
            migrationCollection.FindOneAndReplace(r => r.Code == historyRecord.Code, historyRecord);
        }
    }

    //--------------------------------------------------------

    private Task ExecuteDataSeedMigrationAsync<TDbContext>(IServiceProvider provider,
        TDbContext dbContext, ClaimsPrincipal user, IDataSeedMigration<TDbContext> handler,
        CancellationToken ct)
        where TDbContext : IDbContext
    {
        // Passes straight through to the handler. The index and data wrappers below do the same.
        return handler.ExecuteDataSeedMigrationAsync(provider, dbContext, user, ct);
    }

    private Task ExecuteIndexMigrationAsync<TDbContext>(IServiceProvider provider,
        TDbContext dbContext, ClaimsPrincipal user, IIndexMigration<TDbContext> handler,
        CancellationToken ct)
        where TDbContext : IDbContext
    {
        return handler.ExecuteIndexMigrationAsync(provider, dbContext, user, ct);
    }

    private Task ExecuteDataMigrationAsync<TDbContext>(IServiceProvider provider,
        TDbContext dbContext, ClaimsPrincipal user, IDataMigration<TDbContext> handler,
        CancellationToken ct)
        where TDbContext : IDbContext
    {
        return handler.ExecuteDataMigrationAsync(provider, dbContext, user, ct);
    }
}
