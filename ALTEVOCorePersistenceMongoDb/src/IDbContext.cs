using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using MongoDB.Driver;
using ALTEVO.Core.Persistence.MongoDb.Audit;
using ALTEVO.Core.Paging;
using ALTEVO.Core.Persistence.MongoDb.Extensions;
using Microsoft.Extensions.Options;
using ALTEVO.Core.Persistence.MongoDb.Options;
using System;
using System.Collections.Generic;
using System.Reflection.Metadata.Ecma335;

namespace ALTEVO.Core.Persistence.MongoDb
{
    /// <summary>
    /// Represents the main DB context interface with an ability to get/drop <see cref="IMongoCollection{TDocument}"/> instances and manage with MongoDB session and transactions.
    /// </summary>
    /// <remarks>
    /// See more information about transactions <see href="/mongodb/manual/core/transactions/#distributed-transactions">here</see>.
    /// </remarks>
    public interface IDbContext
    {
        #region Abstraction

        /// <summary>
        /// Gets the database name.
        /// </summary>
        string DatabaseName { get; }

        /// <summary>
        /// Gets the application information instance.
        /// </summary>
        IMongoDbApplicationInfo ApplicationInfo { get; }

        /// <summary>
        /// Gets a value indicates whether transactions are supported or not.
        /// </summary>
        bool IsTransactionSupported { get; }

        /// <summary>
        /// Gets a value indicates whether audit is supported or not yet.
        /// </summary>
        bool IsAuditSupported { get; }

        /// <summary>
        /// Gets an <see cref="IAuditProvider"/> instance to support audit. (eg. <see cref="IAppAuditProvider"/> interface)
        /// </summary>
        IAuditProvider AuditProvider { get; }

        #endregion Abstraction

        #region Collection

        /// <summary>
        /// Creates a new collection with the specified name and some options.
        /// </summary>
        /// <param name="collectionName">The collection name.</param>
        [Obsolete("Use CreateCollectionByNameAsync() method instead.", true)]
        Task<bool> CreateCollectionAsync(string collectionName);

        /// <summary>
        /// Gets a <see cref="IMongoCollection{TDocument}"/> instance under this database which will be selected based on the specified <typeparamref name="TDocument"/> type.
        /// </summary>
        /// <typeparam name="TDocument">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="settings">The collection settings.</param>
        IMongoCollection<TDocument> GetCollection<TDocument>(MongoCollectionSettings settings = null);

        /// <summary>
        /// Gets a <see cref="IMongoCollection{TDocument}"/> instance under this database which will be named as '{documentType.Name}_{<paramref name="additionalSuffix"/>}'.
        /// In case of <see cref="IApplicationDocument"/> type, the collection name prefix will be at the start of collection name too.
        /// <list type="bullet">
        /// <item>
        /// <description>Microservice: name format is '{CollectionNamePrefix_}{documentType.Name}_{<paramref name="additionalSuffix"/>}'.</description>
        /// </item>
        /// <item>
        /// <description>Other: name format is '{documentType.Name}_{<paramref name="additionalSuffix"/>}'.</description>
        /// </item>
        /// </list>
        /// </summary>
        /// <typeparam name="TDocument">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="additionalSuffix">The additional suffix of the collection name.</param>
        /// <param name="settings">The collection settings.</param>
        IMongoCollection<TDocument> GetCollection<TDocument>(string additionalSuffix, MongoCollectionSettings settings = null);

        /// <summary>
        /// Gets the collection name which will be named as '{<paramref name="collectionNameSuffix"/>}'. Warning: It's an another way to use <see cref="GetCollectionName(Type, string)"/> with documentType = null.
        /// </summary>
        /// <param name="collectionNameSuffix">The collection name suffix.</param>
        [Obsolete("Please use another overload of GetCollectionName() method using TDocument or documentType. Warning: Be aware about breaking change to convert 'collectionNameSuffix' to 'additionalSuffix'", true)]
        string GetCollectionName(string collectionNameSuffix);

        /// <summary>
        /// Gets the collection name which will be named as 'Application_{documentType.Name}_{<paramref name="additionalSuffix"/>}'.
        /// </summary>
        /// <typeparam name="TDocument">The document type representing a BSON document in the collection.</typeparam>
        string GetCollectionName<TDocument>();

        /// <summary>
        /// Gets the collection name which will be named as 'Application_{documentType.Name}_{<paramref name="additionalSuffix"/>}'.
        /// </summary>
        /// <typeparam name="TDocument">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="additionalSuffix">Additional suffix for the document collection name.</param>
        string GetCollectionName<TDocument>(string additionalSuffix);

        /// <summary>
        /// Gets the collection name which will be named as '{CollectionNamePrefix_}{documentType.Name}_{<paramref name="additionalSuffix"/>}'.
        /// </summary>
        /// <param name="documentType">Document type representing a BSON document in the collection.</param>
        /// <param name="additionalSuffix">Additional suffix for the document collection name.</param>
        string GetCollectionName(Type documentType, string additionalSuffix = null);

        /// <summary>
        /// Gets the application collection names of this project which are able to create a new <see cref="IMongoCollection{TDocument}"/> instances.
        /// </summary>
        /// <param name="includeNamePrefix">Specifies a value to indicate to include the collection name prefix definition in name of collections or not.</param>
        IEnumerable<string> GetCollectionNames(bool includeNamePrefix = false);

        /// <summary>
        /// Gets the application collection names of this project and other projects which are able to create a new <see cref="IMongoCollection{TDocument}"/> instances.
        /// </summary>
        /// <param name="includeNamePrefix">Specifies a value to indicate to include the collection name prefix definition in name of collections or not.</param>
        IEnumerable<string> GetCollectionNamesOfApplications(bool includeNamePrefix = false);

        /// <summary>
        /// Gets the application collection name prefixes which are able to create a new <see cref="IMongoCollection{TDocument}"/> instances.
        /// </summary>
        IEnumerable<string> GetCollectionNamePrefixesOfApplications();

        /// <summary>
        /// Gets a <see cref="IMongoCollection{TDocument}"/> instance under this database by the specified <paramref name="collectionName"/>.
        /// It can be used to inject a <see cref="IMongoCollection{TDocument}"/> based on <typeparamref name="TDocument"/> type and collection name created by different way.
        /// </summary>
        /// <typeparam name="TDocument">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="collectionName">The collection name.</param>
        /// <param name="settings">The collection settings.</param>
        IMongoCollection<TDocument> GetCollectionByName<TDocument>(string collectionName, MongoCollectionSettings settings = null);

        /// <summary>
        /// Creates a new collection with the specified name and some options.
        /// </summary>
        /// <param name="collectionName">The collection name.</param>
        /// <param name="ct">The cancellation token.</param>
        Task<bool> CreateCollectionByNameAsync(string collectionName, CancellationToken ct = default);

        /// <summary>
        /// <para>
        /// Removes a single collection from the database and also clears all indexes.
        /// </para>
        /// <para>
        /// Warning: Get a problem when a collection has foreign keys and they are not dropped without conditions in the same time.
        /// Example: You are not able to drop any collection, if index has dependencies.
        /// Example-2: Or maybe something like that 'Command createIndexes failed: can't create 2 text indexes on DeliveryImportProcess_BatchJob: "DeliveryImportProcess_BatchJob" specified "ActiveDateSearchIndex" as well as "IndexNameSearchIndex". Encountered in frame ".Collection.IndexCollections.<Work>d__32.MoveNext"'!!! (Error occurs when previous pipelines are not completed in CI/CD pipeline)
        /// Note: Should we drop all collections and cleanup all indexes from database and clear _Catalog table properly in this case?
        /// </para>
        /// </summary>
        /// <param name="collectionName">The collection name.</param>
        /// <param name="ct">The cancellation token.</param>
        Task DropCollectionByNameAsync(string collectionName, CancellationToken ct = default);

        /// <summary>
        /// Removes a single collection from the database which will be be selected based on the specified <paramref name="documentType"/> type.
        /// </summary>
        /// <param name="documentType">The document type representing a BSON document in the collection.</param>
        /// <param name="ct">The cancellation token.</param>
        Task DropCollectionAsync(Type documentType, CancellationToken ct = default);

        /// <summary>
        /// Removes a single collection from the database which will be be selected based on the specified <typeparamref name="TDocument"/> type.
        /// </summary>
        /// <typeparam name="TDocument">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="ct">The cancellation token.</param>
        Task DropCollectionAsync<TDocument>(CancellationToken ct = default);

        /// <summary>
        /// Removes a single collection from the database which will be be named as '{documentType.Name}_{<paramref name="additionalSuffix"/>}'.
        /// </summary>
        /// <param name="documentType">The document type representing a BSON document in the collection.</param>
        /// <param name="additionalSuffix">The additional suffix of the collection name.</param>
        /// <param name="ct">The cancellation token.</param>
        Task DropCollectionAsync(Type documentType, string additionalSuffix, CancellationToken ct = default);

        /// <summary>
        /// Removes a single collection from the database with <paramref name="additionalSuffix"/>.
        /// </summary>
        /// <typeparam name="TDocument">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="additionalSuffix">The additional suffix of the collection name.</param>
        /// <param name="ct">The cancellation token.</param>
        Task DropCollectionAsync<TDocument>(string additionalSuffix, CancellationToken ct = default);

        /// <summary>
        /// Removes a single collection from the database which will be be named as '{documentType.Name}_{<paramref name="collectionNameSuffix"/>}'. Warning: It's an another way to use <see cref="DropCollectionAsync(Type, string, CancellationToken)"/> with documentType = null.
        /// </summary>
        /// <param name="collectionNameSuffix">The collection name suffix.</param>
        /// <param name="cancellationToken">The cancellation token.</param>
        [Obsolete("Please use another overload of DropCollectionAsync() method using TDocument or documentType. Warning: Be aware about breaking change to convert 'collectionNameSuffix' to 'additionalSuffix' or use DropCollectionByName() method", true)]
        Task DropCollectionAsync(string collectionNameSuffix, CancellationToken cancellationToken = default);

        /// <summary>
        /// Dtop database.
        /// </summary>
        /// <param name="ct">The cancellation token.</param>
        [Obsolete("This method was removed without compensation.", true)]
        Task DropDatabaseAsync(CancellationToken ct = default);

        #endregion Collection

        #region Transaction

        /// <summary>
        /// Executes the specified operation in a new session with transaction.
        /// </summary>
        /// <typeparam name="TResult">The type of the result produced by the specified operation.</typeparam>
        /// <param name="inTransaction">The in transaction operation.</param>
        /// <param name="ct">The cancellation token.</param>
        Task<TResult> WithTransactionAsync<TResult>(Func<IClientSessionHandle, CancellationToken, Task<TResult>> inTransaction, CancellationToken ct = default);

        /// <summary>
        /// Executes the specified operation in a new session with transaction.
        /// </summary>
        /// <typeparam name="TResult">The type of the result produced by the specified operation.</typeparam>
        /// <param name="inTransaction">The in transaction operation.</param>
        TResult WithTransaction<TResult>(Func<IClientSessionHandle, TResult> inTransaction);

        #endregion Transaction

        #region Migration

        /// <summary>
        /// Runs the on-demand migration for the application that owns TDocument.
        /// </summary>
        void ExecuteOnDemandMigrationForApplication<TDocument>();

        /// <summary>
        /// Async form of the on-demand migration for TDocument; the token lets a caller cancel a
        /// long migration.
        /// </summary>
        Task ExecuteOnDemandMigrationForApplicationAsync<TDocument>(CancellationToken ct = default);

        #endregion Migration
    }
}
