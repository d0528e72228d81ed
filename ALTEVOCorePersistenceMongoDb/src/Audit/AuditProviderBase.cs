using ALTEVO.Core.Domain;
using ALTEVO.Core.Persistence.Audit;
using ALTEVO.Core.Persistence.Audit.Exceptions;
using MongoDB.Bson;
using MongoDB.Bson.Serialization;
using MongoDB.Driver;
using System;
using System.Linq;
using System.Linq.Expressions;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Audit;

/// <summary>
///     Base class to implement the <see cref="IAuditProvider"/> for MongoDB persistence scenarios.
/// </summary>
public abstract class AuditProviderBase : IAuditProvider
{
    /// <summary>
    /// The Persistence Context its being used with
    /// </summary>
    protected IDbContext DbContext { get; }

    /// <summary>
    ///     The Service Provider configured for the application
    /// </summary>
    protected IServiceProvider ServiceProvider { get; }

    /// <summary>
    /// The collection that configures the entities for auditing are
    /// persisted to.
    /// </summary>
    public IMongoCollection<AuditEntityConfiguration> EntityConfiguration { get; }

    /// <summary>
    ///     The name for the collection that configures the entities for auditing
    /// </summary>
    public string EntityConfigurationCollectionName { get; }

    /// <summary>
    ///     Base constructor that registers the configuration mapping and gets the configuration collection.
    /// </summary>
    protected AuditProviderBase(IDbContext dbContext, IServiceProvider serviceProvider)
    {
        DbContext = dbContext;
        ServiceProvider = serviceProvider;

        // BsonClassMap registrations are process-wide and registering the same type twice throws,
        // so each provider instance built after the first must skip this.
        if (!BsonClassMap.IsClassMapRegistered(typeof(AuditEntityConfiguration)))
        {
            BsonClassMap.RegisterClassMap<AuditEntityConfiguration>(map =>
            {
                map.AutoMap();
                // CollectionName becomes the _id, so there is at most one configuration document
                // per collection, and a second insert for the same name is rejected by the server
                // as a duplicate key.
                map.MapIdField(r => r.CollectionName);
            });
        }

        EntityConfiguration = dbContext.GetCollection<AuditEntityConfiguration>();
        EntityConfigurationCollectionName = EntityConfiguration.CollectionNamespace.CollectionName;
    }


    /// <inheritdoc/>
    public virtual bool IsEntityAuditEnabled<TEntity>()
    {
        var collection = DbContext.GetCollection<TEntity>();
        var collectionName = collection.CollectionNamespace.CollectionName;
        var filter = Builders<AuditEntityConfiguration>.Filter.Eq(r => r.CollectionName, collectionName);

        // Auditing is on for a record type only when a configuration document with its collection
        // name exists. This check runs synchronously even in async callers.
        var isEnabled = EntityConfiguration.Find(filter).Any();
        return isEnabled;
    }

    /// <inheritdoc/>
    public virtual async Task EnableEntityAuditAsync<TEntity>(
        CancellationToken ct = default)
    {
        var entityCollection = DbContext.GetCollection<TEntity>();
        var collectionName = entityCollection.CollectionNamespace.CollectionName;
        var filter = Builders<AuditEntityConfiguration>.Filter.Eq(r => r.CollectionName, collectionName);

        // Auditing is treated as enabled when the configuration document merely exists, so calling
        // this again for an enabled collection does nothing.
        var auditEnabled = EntityConfiguration.Find(filter).Any();

        if (!auditEnabled)
        {
            var config = new AuditEntityConfiguration { CollectionName = collectionName };
            await EntityConfiguration.InsertOneAsync(config, null, ct);
        }
    }

    /// <inheritdoc/>
    public virtual async Task<bool> DisableEntityAuditAsync<TEntity>(
        CancellationToken ct = default)
    {
        var entityCollection = DbContext.GetCollection<TEntity>();
        var collectionName = entityCollection.CollectionNamespace.CollectionName;
        var filter = Builders<AuditEntityConfiguration>.Filter.Eq(r => r.CollectionName, collectionName);

        var result = await EntityConfiguration.DeleteOneAsync(filter, ct);
        // This returns false both when auditing was not enabled for the collection and when the
        // write was not acknowledged. Since the name is the _id, at most one document can match.
        var confirmed = result.IsAcknowledged && result.DeletedCount == 1;
        return confirmed;
    }

    /// <summary>
    /// Creates collections that are used in the transaction before actually being used
    /// </summary>
    protected virtual async Task CreateCollectionBeforeTransactionAsync<TEntity>()
    {
        var collection = DbContext.GetCollection<TEntity>();
        // Both collections are created here, before any session opens, so that the transactions
        // started later only write into collections that already exist.
        await DbContext.CreateCollectionByNameAsync(collection.CollectionNamespace.CollectionName);

        var histCollection = GetHistoryCollection<TEntity>();
        var histCollectionName = histCollection.CollectionNamespace.CollectionName;
        // The return value tells whether the history collection was just created, and the index
        // below is built only in that case.
        var isNewCollection = await DbContext.CreateCollectionByNameAsync(histCollectionName);

        // we can create index only fro new collections
        // the code transation will throw otherwise
        if (isNewCollection)
        {
            // This is a non-unique ascending index on ModifiedOn, because many entries can share a
            // timestamp and history is usually read in time order.
            var indexOptions = new CreateIndexOptions<AuditEntry> { Unique = false };
            var indexBuilder = Builders<AuditEntry>.IndexKeys;
            var keysDefinition = indexBuilder.Ascending(r => r.ModifiedOn);
            var model = new CreateIndexModel<AuditEntry>(keysDefinition, indexOptions);
            var createOptions = new CreateOneIndexOptions();
            histCollection.Indexes.CreateOne(model, createOptions);
        }
    }

    /// <inheritdoc/>
    public virtual async Task<TResult> AuditInsertEntityAsync<TEntity, TResult>(
        TEntity entity, Func<IClientSessionHandle, CancellationToken, Task<TResult>> inAuditScope, CancellationToken ct)
    {
        // this shoud be outside session
        // otherwise we'll not be able to run the transaction
        await CreateCollectionBeforeTransactionAsync<TEntity>();

        return await DbContext.WithTransactionAsync(async (xSession, cancellationToken) =>
        {
            // The inserted entity is snapshotted only after inAuditScope has run in the same
            // session, so a failing insert throws before any history entry is written.
            var result = await inAuditScope.Invoke(xSession, cancellationToken);
            var auditEntry = AddEntry(xSession, entity, AuditEntryReasonType.Insert);
            return result;
        }, ct);
    }

    /// <inheritdoc/>
    public virtual TResult AuditInsertEntity<TEntity, TResult>(TEntity entity, Func<IClientSessionHandle, TResult> inAuditScope)
    {
        // The sync wrappers block on the async path with GetAwaiter().GetResult(), so exceptions
        // surface unwrapped and no cancellation can be requested.
        return AuditInsertEntityAsync(entity, (session, ct) =>
        {
            var result = inAuditScope(session);
            return Task.FromResult(result);
        }, CancellationToken.None).GetAwaiter().GetResult();
    }

    /// <inheritdoc/>
    public virtual UpdateResult AuditUpdateEntity<TEntity>(FilterDefinition<TEntity> filter, UpdateDefinition<TEntity> update,
        Func<IClientSessionHandle, FilterDefinition<TEntity>, UpdateDefinition<TEntity>, UpdateResult> inAuditScope)
    {
        // This blocks until both collections exist, which must happen before the synchronous
        // transaction starts.
        CreateCollectionBeforeTransactionAsync<TEntity>().GetAwaiter().GetResult();

        return DbContext.WithTransaction(xSession =>
        {
            // the inaudit scope return will be used only here
            var result = inAuditScope(xSession, filter, update);

            // and for all updated items we add the a new entry in the audit history
            var collection = DbContext.GetCollection<TEntity>();

            // The matching records are read after the update has run, so each history entry holds
            // the updated state. If the filter matches nothing, no entry is added.
            var find = collection.Find(xSession, filter);
            var entries = find.ToEnumerable();
            foreach(var entry in entries)
            {
                var auditEntry = AddEntry(xSession, entry, AuditEntryReasonType.Update);
            }
            return result;
        });
    }

    /// <inheritdoc/>
    public virtual async Task<ReplaceOneResult> AuditReplaceEntityAsync<TEntity>(Expression<Func<TEntity, bool>> expression, TEntity entity,
            Func<IClientSessionHandle, CancellationToken, Task<ReplaceOneResult>> inAuditScope, CancellationToken ct)
    {
        // this shoud be outside session
        // otherwise we'll not be able to run the transaction
        await CreateCollectionBeforeTransactionAsync<TEntity>();

        return await DbContext.WithTransactionAsync(async(xSession, cancellationToken) =>
        {
            // the inaudit scope return will be used only here
            var result = await inAuditScope(xSession, cancellationToken);

            // and for all replaced items we add the a new entry in the audit history
            var collection = DbContext.GetCollection<TEntity>();

            // Snapshots are taken after the replace, one per record still matching the expression,
            // and are recorded with the Update reason.
            var find = collection.Find(xSession, expression);
            var entries = find.ToEnumerable();
            foreach (var item in entries)
            {
                var auditEntry = AddEntry(xSession, item, AuditEntryReasonType.Update);
            }
            return result;
        }, ct);
    }

    /// <inheritdoc/>
    public virtual ReplaceOneResult AuditReplaceEntity<TEntity>(Expression<Func<TEntity, bool>> expression, TEntity entity, Func<IClientSessionHandle, ReplaceOneResult> inAuditScope)
    {
        // The callback's result is wrapped in a completed task, so the whole replace runs on the
        // caller's thread inside the async transaction.
        return AuditReplaceEntityAsync(expression, entity, (session, ct) =>
        {
            var result = inAuditScope(session);
            return Task.FromResult(result);
        }, CancellationToken.None).GetAwaiter().GetResult();
    }

    /// <inheritdoc/>
    public virtual async Task<ReplaceOneResult> AuditReplaceEntityAsync<TEntity>(FilterDefinition<TEntity> filter, TEntity entity,
            Func<IClientSessionHandle, CancellationToken, Task<ReplaceOneResult>> inAuditScope, CancellationToken ct)
    {
        // this shoud be outside session
        // otherwise we'll not be able to run the transaction
        await CreateCollectionBeforeTransactionAsync<TEntity>();

        return await DbContext.WithTransactionAsync(async (xSession, cancellationToken) =>
        {
            // the inaudit scope return will be used only here
            var result = await inAuditScope(xSession, cancellationToken);

            // and for all replaced items we add the a new entry in the audit history
            var collection = DbContext.GetCollection<TEntity>();

            // This does the same as the expression overload. Records matching the filter after the
            // replace are snapshotted as Update entries.
            var find = collection.Find(xSession, filter);
            var entries = find.ToEnumerable();
            foreach (var item in entries)
            {
                var auditEntry = AddEntry(xSession, item, AuditEntryReasonType.Update);
            }
            return result;
        }, ct);
    }

    /// <inheritdoc/>
    public virtual ReplaceOneResult AuditReplaceEntity<TEntity>(FilterDefinition<TEntity> filter, TEntity entity, Func<IClientSessionHandle, ReplaceOneResult> inAuditScope)
    {
        return AuditReplaceEntityAsync(filter, entity, (session, ct) =>
        {
            var result = inAuditScope(session);
            return Task.FromResult(result);
        }, CancellationToken.None).GetAwaiter().GetResult();
    }

    /// <inheritdoc/>
    public virtual async Task<bool> AuditDeleteEntityAsync<TEntity>(Expression<Func<TEntity, bool>> predicate,
        Func<IClientSessionHandle, CancellationToken, Task<bool>> inAuditScope, CancellationToken ct)
    {
        // this shoud be outside session
        // otherwise we'll not be able to run the transaction
        await CreateCollectionBeforeTransactionAsync<TEntity>();

        return await DbContext.WithTransactionAsync(async (xSession, cancellationToken) =>
        {
            // and for all deleted items we add the a new entry in the audit history
            // BEFORE the entry is actually deleted
            var collection = DbContext.GetCollection<TEntity>();
            // The snapshots are read and written before inAuditScope runs, so the history keeps
            // the record as it was before deletion. If nothing matches, no entry is written but
            // the delete callback still runs.
            var find = collection.Find(predicate);
            var entries = find.ToEnumerable();
            foreach (var entry in entries)
            {
                var auditEntry = AddEntry(xSession, entry, AuditEntryReasonType.Delete);
            }

            var confirmed = await inAuditScope(xSession, ct);
            return confirmed;
        }, ct);
    }

    /// <inheritdoc/>
    public virtual bool AuditDeleteEntity<TEntity>(Expression<Func<TEntity, bool>> predicate,
        Func<IClientSessionHandle, bool> inAuditScope)
    {
        // The synchronous delete callback is adapted the same way. The snapshot-before-delete
        // order comes from the async overload.
        return AuditDeleteEntityAsync(predicate, (session, ct) => {
            var result = inAuditScope(session);
            return Task.FromResult(result);
        }, CancellationToken.None).GetAwaiter().GetResult();
    }

    /// <inheritdoc/>
    public virtual async Task<bool> AuditDeleteEntityAsync<TEntity>(FilterDefinition<TEntity> filter,
        Func<IClientSessionHandle, CancellationToken, Task<bool>> inAuditScope, CancellationToken ct)
    {
        // this shoud be outside session
        // otherwise we'll not be able to run the transaction
        await CreateCollectionBeforeTransactionAsync<TEntity>();

        return await DbContext.WithTransactionAsync(async (xSession, cancellationToken) =>
        {
            // and for all deleted items we add the a new entry in the audit history
            // BEFORE the entry is actually deleted
            var collection = DbContext.GetCollection<TEntity>();
            // Snapshots are taken while the records still exist in this transaction, and the
            // delete callback runs only afterwards.
            var find = collection.Find(filter);
            var entries = find.ToEnumerable();

            foreach (var entry in entries)
            {
                var auditEntry = AddEntry(xSession, entry, AuditEntryReasonType.Delete);
            }

            var confirmed = await inAuditScope(xSession, ct);
            return confirmed;
        }, ct);
    }

    /// <inheritdoc/>
    public virtual bool AuditDeleteEntity<TEntity>(FilterDefinition<TEntity> filter,
        Func<IClientSessionHandle, bool> inAuditScope)
    {
        return AuditDeleteEntityAsync(filter, (session, ct) =>
        {
            var result = inAuditScope(session);
            return Task.FromResult(result);
        }, CancellationToken.None).GetAwaiter().GetResult();
    }

    /// <summary>
    /// Add Entry to the history collection
    /// </summary>
    protected virtual IAuditEntry AddEntry<TEntity>(IClientSessionHandle session, TEntity entity, AuditEntryReasonType reason)
    {
        // A new ObjectId is used as a string id, so every change adds a separate history document
        // and never overwrites an earlier one.
        var entry = new AuditEntry
        {
            Id = ObjectId.GenerateNewId().ToString(),
            Reason = reason,
            Snapshot = entity
        };

        // Entities that track their own change data keep it in the snapshot as they carry it. All
        // other entities are stamped with the current UTC time and the user from the audit scope.
        if (entity is IBaseEntity baseEntity)
        {
            entry.ModifiedOn = baseEntity.ModifiedOn;
            entry.ModifiedBy = baseEntity.ModifiedBy;
        }
        else
        {
            entry.ModifiedOn = DateTime.UtcNow;
            entry.ModifiedBy = GetUserNameFromScope();
        }

        var historyCollection = GetHistoryCollection<TEntity>();
        // The entry is written with the transaction session, so it is committed or rolled back
        // together with the audited change.
        historyCollection.InsertOne(session, entry);
        return entry;
    }

    /// <summary>
    ///     Gets the UserIdName from the audit scope
    /// </summary>
    protected virtual string GetUserNameFromScope()
    {
        // Only entities that are not IBaseEntity reach this. An IAuditScope must be resolvable
        // then, otherwise the audit entry and its whole transaction fail with
        // AuditScopeNotFoundException.
        var scope = ServiceProvider.GetService(typeof(IAuditScope)) as IAuditScope;

        if (scope == null)
        {
            throw new AuditScopeNotFoundException();
        }

        return  scope.GetUserName();
    }

    /// <summary>
    /// Gets the Collection the history entries are saved to
    /// </summary>
    protected virtual IMongoCollection<AuditEntry> GetHistoryCollection<TEntity>()
    {
        // The history collection is named after the entity's collection plus
        // AuditConstants.HistorySuffix, so each record type has its own history collection.
        var collectionName = $"{DbContext.GetCollectionName<TEntity>()}{AuditConstants.HistorySuffix}";
        var historyCollection = DbContext.GetCollectionByName<AuditEntry>(collectionName);
        return historyCollection;
    }

    /// <inheritdoc/>
    public virtual IQueryable<AuditEntry> GetHistory<TEntity>()
    {
        var collection = GetHistoryCollection<TEntity>();
        // The query is deferred and is only sent to the server when the caller enumerates it,
        // which also lets callers add filters on ModifiedOn.
        return collection.AsQueryable();
    }
}
