/*
 * Wraps a MongoDB client for one logical database. The constructor builds the client from the
 * bound connection options, while the database name, database handle, transaction support and
 * audit provider are resolved on first use and then kept in fields. Collection names come from
 * document types (TableAttribute name or type name, an optional application prefix for types with
 * ApplicationIsolationAttribute, and the optional configured CollectionNamePrefix) and are cached
 * per type; the get, create and drop members build names this way. Listing methods filter the
 * database's collection names by the same prefix scheme to tell this application's collections
 * from other applications' collections in the same database. On-demand migration uses those
 * listings and a per-prefix cache to decide whether to call a registered migration processor.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Linq;
using System.Reflection;
using System.Text.RegularExpressions;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Persistence.Annotations;
using ALTEVO.Core.Persistence.MongoDb.Audit;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using ALTEVO.Core.Persistence.MongoDb.Options;
using ALTEVO.Core.Persistence.MongoDb.Telemetry;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using MongoDB.Driver;
using MongoDB.Driver.Linq;

namespace ALTEVO.Core.Persistence.MongoDb
{
    public class DbContext : IDbContext
    {
        /// <summary>
        /// Delimiter of database and another name part (won't be added if there is no other name part).
        /// </summary>
        public const string DatabaseNamePartDelimiter = "-";

        /// <summary>
        /// Delimiter of collection and another name parts.
        /// </summary>
        public const string CollectionNamePartDelimiter = ".";

        /// <summary>
        /// Built in thread-safe mode, so the factory runs once even when several threads read
        /// AuditProvider first at the same time; IsAuditSupported is true only when that factory
        /// returned a non-null provider.
        /// </summary>
        private readonly Lazy<IAuditProvider> _auditProviderLazy;
        /// <summary>
        /// Null until IsTransactionSupported first computes it; the cached answer is then kept for
        /// the lifetime of this instance.
        /// </summary>
        private bool? _isTransactionSupported;
        /// <summary>
        /// Filled by DatabaseName on first read from BuildDatabaseName.
        /// </summary>
        private string _databaseName;
        /// <summary>
        /// Assigned once under _initDatabaseLockObj by the Database getter.
        /// </summary>
        private IMongoDatabase _database;

        /// <summary>
        /// Maps each document type to its base collection name without any additional suffix;
        /// GetCollectionName fills it and appends the suffix afterwards.
        /// </summary>
        protected ConcurrentDictionary<Type, string> CollectionNameMapping = new ConcurrentDictionary<Type, string>();
        /// <summary>
        /// Keys are application collection prefixes, compared case-insensitively. False marks a
        /// prefix found in the database listing, true marks one migrated by this instance; either
        /// value makes migration skip that prefix.
        /// </summary>
        protected ConcurrentDictionary<string, bool> AppCollectionNamePrefixCache = new ConcurrentDictionary<string, bool>(StringComparer.OrdinalIgnoreCase);
        private readonly object _initDatabaseLockObj = new object();

        /// <summary>
        /// Cache of already ensured collections for better performance without request to DB.
        /// </summary>
        protected HashSet<string> AlreadyCreatedCollection = new HashSet<string>();

        public DbContext(IOptions<MongoDbConnectionOptions> options, IServiceProvider serviceProvider)
        {
            Options = options.Value;
            var settings = MongoClientSettings.FromConnectionString(Options.ConnectionString);
            // Each client gets a MongoDbEventSubscriber attached to its cluster events.
            settings.ClusterConfigurator = clusterConfigurator => clusterConfigurator.Subscribe(new MongoDbEventSubscriber(true));
            // Falls back to LINQ provider V3 when the options leave LinqProvider unset.
            settings.LinqProvider = this.Options.LinqProvider ?? LinqProvider.V3;
            Client = new MongoClient(settings);
            ServiceProvider = serviceProvider;
            // GetRequiredService throws when no ILoggerFactory is registered, so construction
            // fails without logging set up.
            Logger = this.ServiceProvider.GetRequiredService<ILoggerFactory>().CreateLogger<DbContext>();
            // GetService returns null when no IMongoDbApplicationInfo is registered; a null value
            // turns off application prefixes and on-demand migration.
            ApplicationInfo = serviceProvider.GetService<IMongoDbApplicationInfo>();
            _auditProviderLazy = new Lazy<IAuditProvider>(() =>
            {
                // The factory receives this context, so the provider is created only on the first
                // AuditProvider read, after construction has finished.
                var factory = new AuditProviderFactory(ServiceProvider);
                return factory.CreateAuditProvider(this);
            }, true);
        }

        protected IServiceProvider ServiceProvider { get; }
        protected ILogger Logger { get; }
        protected MongoDbConnectionOptions Options { get; }
        public IMongoDbApplicationInfo ApplicationInfo { get; }

        public bool IsAuditSupported => AuditProvider != null;
        public IAuditProvider AuditProvider => _auditProviderLazy.Value;

        public bool IsTransactionSupported
        {
            get
            {
                if (_isTransactionSupported.HasValue == false)
                {
                    using (var session = Client.StartSession())
                    {
                        // Only replica sets and sharded clusters report true; a standalone server
                        // gives false. The session is opened just for the duration of this check.
                        _isTransactionSupported =
                            Client.Cluster.Description.Type == MongoDB.Driver.Core.Clusters.ClusterType.ReplicaSet ||
                            Client.Cluster.Description.Type == MongoDB.Driver.Core.Clusters.ClusterType.Sharded;
                    }
                }

                return _isTransactionSupported.Value;
            }
        }

        public async Task<TResult> WithTransactionAsync<TResult>(Func<IClientSessionHandle, CancellationToken, Task<TResult>> inTransaction, CancellationToken ct)
        {
            // With transactions, the driver's WithTransactionAsync runs the callback and commits,
            // and can run the callback again on transient transaction errors, so the callback
            // should be repeatable. Without transactions, the callback runs once on a plain
            // session and its writes are not atomic.
            if (IsTransactionSupported)
            {
                using (var session = Client.StartSession())
                {
                    // Null options leave the transaction settings to the driver and client
                    // defaults.
                    TransactionOptions options = null;
                    var result = await session.WithTransactionAsync(inTransaction, options, ct);
                    return result;
                }
            }
            else
            {
                using (var session = Client.StartSession())
                {
                    var result = await inTransaction(session, ct);
                    return result;
                }
            }
        }

        public TResult WithTransaction<TResult>(Func<IClientSessionHandle, TResult> inTransaction)
        {
            if (IsTransactionSupported)
            {
                using (var session = Client.StartSession())
                {
                    TransactionOptions options = null;
                    // The driver passes a cancellation token to this lambda, which drops it, so
                    // the caller's callback cannot observe cancellation.
                    var result = session.WithTransaction((xsession, ct) => inTransaction(xsession), options);
                    return result;
                }
            }
            else
            {
                using (var session = Client.StartSession())
                {
                    // No transaction here: the callback gets an ordinary session, and each write
                    // stands alone.
                    var result = inTransaction(session);
                    return result;
                }
            }
        }

        public string DatabaseName
        {
            get
            {
                // Built on first read; later reads return the cached name even if the options
                // change.
                _databaseName ??= BuildDatabaseName();
                return _databaseName;
            }
        }

        #region Protected mongo specific properties
        protected IMongoClient Client { get; }
        protected IMongoDatabase Database
        {
            get
            {
                // Double-checked locking, so GetDatabase runs once and later reads skip the lock.
                if (_database == null)
                {
                    lock (_initDatabaseLockObj)
                    {
                        if (_database == null)
                        {
                            _database = Client.GetDatabase(DatabaseName);
                        }
                    }
                }

                return _database;
            }
        }
        #endregion

        protected virtual string BuildDatabaseName()
        {
            // Example: DatabaseName empty and DatabaseNamePrefix "Shop" gives "Shop-"; both empty
            // gives "ASP-". A non-empty DatabaseName is used exactly as given.
            if (string.IsNullOrEmpty(Options.DatabaseName))
            {
                if (string.IsNullOrEmpty(Options.DatabaseNamePrefix))
                {
                    return "ASP" + DatabaseNamePartDelimiter;
                }
                else
                {
                    return Options.DatabaseNamePrefix + DatabaseNamePartDelimiter;
                }
            }
            else
            {
                return Options.DatabaseName;
            }
        }

        /// <summary>
        /// Marked obsolete with error set to true, so code calling this overload does not compile.
        /// </summary>
        [Obsolete("Please use another overload of BuildCollectionName method using additionalSuffix.", true)]
        protected virtual string BuildCollectionName(string collectionNameSuffix)
        {
            if (string.IsNullOrEmpty(Options.CollectionNamePrefix))
            {
                return collectionNameSuffix;
            }
            else
            {
                return Options.CollectionNamePrefix + CollectionNamePartDelimiter + collectionNameSuffix;
            }
        }

        /// <summary>
        /// Example: appCollectionNamePrefix "A", CollectionNamePrefix "P", suffix "Order" and
        /// additional suffix "_v2" give "A.P.Order_v2". Without "A" the result is "P.Order_v2", and
        /// without "P" it is "A.Order_v2". With all arguments empty the result is "P." (or "" when
        /// P is empty); the listing methods use that value as their search prefix.
        /// </summary>
        protected virtual string BuildCollectionName(string appCollectionNamePrefix, string collectionNameSuffix, string additionalSuffix)
        {
            // Verze s optional prefix 'CollectionNamePrefix' v názvu kolekce (deprecated)
            if (string.IsNullOrEmpty(Options.CollectionNamePrefix))
            {
                return string.IsNullOrEmpty(appCollectionNamePrefix)
                    ? collectionNameSuffix + additionalSuffix
                    : appCollectionNamePrefix + CollectionNamePartDelimiter + collectionNameSuffix + additionalSuffix;
            }
            else
            {
                return string.IsNullOrEmpty(appCollectionNamePrefix)
                    ? Options.CollectionNamePrefix + CollectionNamePartDelimiter + collectionNameSuffix + additionalSuffix
                    : $"{appCollectionNamePrefix}{DbContext.CollectionNamePartDelimiter}{Options.CollectionNamePrefix}{DbContext.CollectionNamePartDelimiter}{collectionNameSuffix}{additionalSuffix}";
            }
        }

        #region Methods for Collections handling

        [Obsolete("Please use another overload of GetCollectionName() method using TDocument or documentType. Warning: Be aware about breaking change to convert 'collectionNameSuffix' to 'additionalSuffix'", true)]
        public string GetCollectionName(string collectionNameSuffix)
        {
            // Always throws; callers must move to the type-based overloads, where the former
            // suffix becomes additionalSuffix.
            throw new NotSupportedException("Please use another overload of GetCollectionName() method using TDocument or documentType. Warning: Be aware about breaking change to convert 'collectionNameSuffix' to 'additionalSuffix'");
        }

        public string GetCollectionName<TDocument>()
        {
            return GetCollectionName(typeof(TDocument), null);
        }

        public string GetCollectionName<TDocument>(string additionalSuffix)
        {
            return GetCollectionName(typeof(TDocument), additionalSuffix);
        }

        public string GetCollectionName(Type documentType, string additionalSuffix = null)
        {
            // The factory runs once per type, so later calls reuse the first computed base name.
            // ApplicationInfo does not change after construction, so the cached value stays
            // consistent.
            var collectionName = CollectionNameMapping.GetOrAdd(documentType, dt =>
            {
                string appCollectionNamePrefix = null;
                if (ApplicationInfo != null && ApplicationInfo.IsValid)
                {
                    // Attributes are read with inherit set to false, so an attribute on a base
                    // class does not count for a derived document type.
                    var appIsolationAttribute = documentType.GetCustomAttribute<ApplicationIsolationAttribute>(false);
                    if (appIsolationAttribute != null)
                    {
                        appCollectionNamePrefix = ApplicationInfo.CollectionNamePrefix;
                    }
                }

                var tableAttribute = documentType.GetCustomAttribute<System.ComponentModel.DataAnnotations.Schema.TableAttribute>(false);
                var collectionNameSuffix = tableAttribute != null ? tableAttribute.Name : documentType.Name;
                return BuildCollectionName(appCollectionNamePrefix, collectionNameSuffix, string.Empty);
            });
            // Example: type Order with [Table("orders")], an isolated application with prefix "A",
            // no CollectionNamePrefix and suffix "_tmp" gives "A.orders_tmp". A null suffix adds
            // nothing.
            return collectionName + additionalSuffix;
        }

        /// <summary>
        /// Get collection names of current application (ignores collections of another applications in single Mongo database).
        /// </summary>
        public IEnumerable<string> GetCollectionNames(bool includeNamePrefix = false)
        {
            // Iterator method: the database is queried only when the result is enumerated, and
            // again on every enumeration. Example with CollectionNamePrefix "P": "P.Order" yields
            // "Order", or "P.Order" with includeNamePrefix. "A.P.Order" does not start with "P.",
            // so collections of isolated applications are left out. With P empty, the search
            // prefix is "", so every name matches and comes back unchanged.
            var searchPrefix = BuildCollectionName(string.Empty, string.Empty, string.Empty);
            var collectionNames = Database.ListCollectionNames();
            foreach (var collectionName in collectionNames.ToEnumerable())
            {
                if (collectionName.StartsWith(searchPrefix, StringComparison.OrdinalIgnoreCase))
                {
                    if (includeNamePrefix)
                        yield return collectionName;
                    else
                        yield return collectionName.Substring(searchPrefix.Length);
                }
            }
        }

        public IEnumerable<string> GetCollectionNamesOfApplications(bool includeNamePrefix = false)
        {
            var searchPrefix = BuildCollectionName(string.Empty, string.Empty, string.Empty);
            // Matches "<app>.<prefix>.<rest>", where the app part contains no dot. The trailing
            // delimiter is cut from the search prefix; an empty CollectionNamePrefix gives "<app>.<rest>".
            var searchRegexStr = @"^[^" + DbContext.CollectionNamePartDelimiter + @"]+\." + (searchPrefix.Length == 0 ? "" : searchPrefix.Substring(0, searchPrefix.Length - 1) + @"\.") + @".+$";
            var searchRegex = new Regex(searchRegexStr, RegexOptions.IgnoreCase | RegexOptions.Multiline);
            return GetCollectionNamesByRegex(searchRegex, collectionName =>
            {
                if (includeNamePrefix)
                {
                    return collectionName;
                }
                else
                {
                    // Example with P set: for "A.P.Order", ".P." is found at index 1, and the
                    // substring starts at 1 + 2 + 1 = 4, giving "Order". With P empty, the search
                    // is for "." alone; "A.Order" gives index 1 and the substring from 2 is
                    // "Order".
                    var prefixFoundIndex = collectionName.IndexOf(DbContext.CollectionNamePartDelimiter + searchPrefix, StringComparison.OrdinalIgnoreCase);
                    return collectionName.Substring(prefixFoundIndex + searchPrefix.Length + 1);
                }
            });
        }

        private IEnumerable<string> GetCollectionNamesByRegex(Regex regex, Func<string, string> collectionNameConverter = null)
        {
            // Deferred like the other iterators: ListCollectionNames runs on each enumeration. A
            // null converter yields the matching names unchanged.
            var collectionNames = Database.ListCollectionNames();
            foreach (var collectionName in collectionNames.ToEnumerable())
            {
                if (regex.IsMatch(collectionName))
                {
                    yield return collectionNameConverter == null 
                        ? collectionName
                        : collectionNameConverter(collectionName);
                }
            }
        }
        
        public IEnumerable<string> GetCollectionNamePrefixesOfApplications()
        {
            // Each application usually owns several collections, so Distinct removes repeated
            // prefixes. Distinct uses the default case-sensitive comparer, while the migration
            // cache treats prefixes case-insensitively.
            return YieldCollectionNamePrefixesOfApplications().Distinct();
        }
        #endregion

        #region DB Commands
        /// <summary>
        /// Process of migration database/collections (if <see cref="ApplicationInfo"/> is defined).
        /// </summary>
        /// <typeparam name="TDocument">Collection (<see cref="Type"/>) where ApplicationPolicy is defined.</typeparam>
        public void ExecuteOnDemandMigrationForApplication<TDocument>()
        {
            // Blocks the calling thread until the async version finishes; GetResult rethrows its
            // exception without wrapping it in an AggregateException.
            ExecuteOnDemandMigrationForApplicationAsync<TDocument>(CancellationToken.None).GetAwaiter().GetResult();
        }

        /// <summary>
        /// Process of migration database/collections (if <see cref="ApplicationInfo"/> is defined).
        /// </summary>
        /// <typeparam name="TDocument">Collection (<see cref="Type"/>) where ApplicationPolicy is defined.</typeparam>
        public async Task ExecuteOnDemandMigrationForApplicationAsync<TDocument>(CancellationToken ct)
        {
            // Use it only for valid applications definition.
            if (ApplicationInfo == null || !ApplicationInfo.IsValid)
                return;

            // Cache of application collection prefixes is empty

            if (!AppCollectionNamePrefixCache.Any())
            {
                // The database is listed only while the cache is empty; after that, the cache
                // alone decides whether a prefix is known.
                foreach (var collectionPrefix in GetCollectionNamePrefixesOfApplications())
                {
                    AppCollectionNamePrefixCache.TryAdd(collectionPrefix, false);
                }
            }

            // Check for presence of collection prefix of this application (if yes then skip the migration method execution).
            if (AppCollectionNamePrefixCache.TryGetValue(ApplicationInfo.CollectionNamePrefix, out var alreadyMigratedApplication))
            {
                // Only the presence of the key matters: a prefix found in the database and one
                // already migrated both skip migration.
                return;
            }

            // Migration

            var processorSelector = this.ServiceProvider.GetService<IDbOnDemandMigrationProcessorSelector>();
            if (processorSelector != null)
            {
                // The processor receives this context, so it sees the same database, naming rules
                // and ApplicationInfo.
                await processorSelector.ExecuteOnDemandMigrationForApplicationAsync(this, ct);
            }
            else
            {
                // When no processor is registered, only a warning is logged, and the prefix is
                // still marked as done below.
                Logger.LogWarning("On-demand migration wasn't executed because 'IDbOnDemandMigrationProcessorSelector' isn't registered.");
            }

            // This line is skipped when the processor throws, so a later call tries the migration
            // again.
            AppCollectionNamePrefixCache.TryAdd(ApplicationInfo.CollectionNamePrefix, true);
        }
        #endregion

        #region Expected implementation of IDbContext

        public IMongoCollection<TDocument> GetCollection<TDocument>(MongoCollectionSettings settings = null)
        {
            // Getting a collection handle does not create the collection on the server; the name
            // follows the type-based naming rules.
            string collectionName = GetCollectionName<TDocument>();
            return Database.GetCollection<TDocument>(collectionName, settings);
        }

        public IMongoCollection<TDocument> GetCollection<TDocument>(string additionalSuffix, MongoCollectionSettings settings = null)
        {
            string collectionName = GetCollectionName<TDocument>(additionalSuffix);
            return Database.GetCollection<TDocument>(collectionName, settings);
        }

        public IMongoCollection<TDocument> GetCollectionByName<TDocument>(string collectionName, MongoCollectionSettings settings = null)
        {
            // The name is used as given, with no application or configured prefix added.
            var collection = Database.GetCollection<TDocument>(collectionName, settings);
            return collection;
        }

        [Obsolete("Use CreateCollectionByNameAsync() method instead.", true)]
        public Task<bool> CreateCollectionAsync(string collectionName)
        {
            // Obsolete with error: existing callers must switch to CreateCollectionByNameAsync.
            return CreateCollectionByNameAsync(collectionName);
        }

        /// <summary>
        /// Returns true only when this call created the collection. The existence check looks for
        /// the given name among all collections of the database, so names with an application
        /// prefix are found too.
        /// </summary>
        public async Task<bool> CreateCollectionByNameAsync(string collectionName, CancellationToken ct = default)
        {
            // Check for already created collections

            lock (AlreadyCreatedCollection)
            {
                // A cached name returns false without a round trip to the database.
                if (AlreadyCreatedCollection.Contains(collectionName))
                {
                    return false;
                }
            }

            // Check if collection really doesn't exists in database

            if (Database.ListCollectionNames().ToEnumerable().Any(r => r == collectionName))
            {
                // Existing collections are cached too, so the next call for this name skips the
                // listing. The name comparison here is case-sensitive.
                lock (AlreadyCreatedCollection) AlreadyCreatedCollection.Add(collectionName);
                return false;
            }

            // Null options create the collection with server defaults.
            await Database.CreateCollectionAsync(collectionName, null, ct);
            lock (AlreadyCreatedCollection) AlreadyCreatedCollection.Add(collectionName);
            return true;
        }

        [Obsolete("Please use another overload of DropCollectionAsync() method using TDocument or documentType. Warning: Be aware about breaking change to convert 'collectionNameSuffix' to 'additionalSuffix' or use DropCollectionByName() method", true)]
        public Task DropCollectionAsync(string collectionNameSuffix, CancellationToken cancellationToken = default)
        {
            string collectionName = GetCollectionName(collectionNameSuffix);
            return Database.DropCollectionAsync(collectionName, cancellationToken);
        }

        public Task DropCollectionAsync(Type documentType, CancellationToken ct = default)
        {
            // Without an additional suffix, only the base collection is dropped; suffixed variants
            // stay.
            string collectionName = GetCollectionName(documentType);
            return Database.DropCollectionAsync(collectionName, ct);
        }

        public Task DropCollectionAsync<TDocument>(CancellationToken ct = default)
        {
            string collectionName = GetCollectionName<TDocument>();
            return Database.DropCollectionAsync(collectionName, ct);
        }

        public Task DropCollectionAsync(Type documentType, string additionalSuffix, CancellationToken ct = default)
        {
            // Drops the base name with the suffix appended, e.g. "A.orders" plus "_tmp" drops
            // "A.orders_tmp".
            string collectionName = GetCollectionName(documentType, additionalSuffix);
            return Database.DropCollectionAsync(collectionName, ct);
        }

        public Task DropCollectionAsync<TDocument>(string additionalSuffix, CancellationToken ct = default)
        {
            string collectionName = GetCollectionName<TDocument>(additionalSuffix);
            return Database.DropCollectionAsync(collectionName, ct);
        }

        public Task DropCollectionByNameAsync(string collectionName, CancellationToken ct = default)
        {
            // Drops the exact given name; no prefix is added.
            return Database.DropCollectionAsync(collectionName, ct);
        }

        [Obsolete("This method was removed without compensation.", true)]
        public Task DropDatabaseAsync(CancellationToken ct = default)
        {
            return Client.DropDatabaseAsync(DatabaseName, ct);
        }

        /// <summary>
        /// Runs against this context's database, and only after Database has been resolved.
        /// </summary>
        public Task<TResult> RunCommandAsync<TResult>(Command<TResult> command, ReadPreference readPreference = null, CancellationToken ct = default)
        {
            return Database.RunCommandAsync<TResult>(command, readPreference, ct);
        }

        /// <summary>
        /// Passing the session lets the command take part in a transaction started through
        /// WithTransaction or WithTransactionAsync.
        /// </summary>
        public Task<TResult> RunCommandAsync<TResult>(IClientSessionHandle session, Command<TResult> command, ReadPreference readPreference = null, CancellationToken ct = default)
        {
            return Database.RunCommandAsync<TResult>(session, command, readPreference, ct);
        }
        #endregion

        private IEnumerable<string> YieldCollectionNamePrefixesOfApplications()
        {
            var searchPrefix = BuildCollectionName(string.Empty, string.Empty, string.Empty);
            // Uses the same pattern as GetCollectionNamesOfApplications, so both methods select
            // the same collections.
            var searchRegexStr = @"^[^" + DbContext.CollectionNamePartDelimiter + @"]+\." + (searchPrefix.Length == 0 ? "" : searchPrefix.Substring(0, searchPrefix.Length - 1) + @"\.") + @".+$";
            var searchRegex = new Regex(searchRegexStr, RegexOptions.IgnoreCase | RegexOptions.Multiline);
            return GetCollectionNamesByRegex(searchRegex, collectionName =>
            {
                // Finds where the application part ends. Example with P set: "A.P.Order" finds
                // "P." at index 2, so the substring of length 1 gives "A". With P empty: "A.Order"
                // gives the first dot at 1 plus 1, which is 2, and again the substring of length 1
                // gives "A".
                var matchingPartFoundIndex = searchPrefix.Length == 0 ? collectionName.IndexOf(DbContext.CollectionNamePartDelimiter) + 1 : collectionName.IndexOf(searchPrefix, StringComparison.OrdinalIgnoreCase);
                return collectionName.Substring(0, matchingPartFoundIndex - 1);
            });
        }
    }
}
