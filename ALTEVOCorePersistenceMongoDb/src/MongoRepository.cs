/*
 * Implements the writable MongoDB repository on top of the read-only one, so that each insert,
 * delete, update and replace goes either through the context's audit provider or straight to the
 * collection. Every write method first checks whether the context supports auditing and whether
 * auditing is enabled for the entity type. If so, it hands the actual driver call to the audit
 * provider as a callback that receives a session; otherwise it calls the collection directly.
 * Methods returning bool report that the server acknowledged the write and that it affected at
 * least one document. The keyed subclass builds one id filter and routes lookups, deletes and
 * replacements through the generic filter methods.
 */
using MongoDB.Bson;
using MongoDB.Driver;
using MongoDB.Driver.Linq;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Linq.Expressions;
using System.Threading;
using System.Threading.Tasks;
using MongoDB.Bson.Serialization;
using MongoDB.Bson.Serialization.Conventions;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Domain;

namespace ALTEVO.Core.Persistence.MongoDb
{
    /// <summary>
    /// The entity type needs a public parameterless constructor; reads come from
    /// ReadOnlyRepository, and the same DbContext and collection serve both reads and writes.
    /// </summary>
    public class MongoRepository<T> : ReadOnlyRepository<T>, IMongoRepository<T> where T : class, new()
    {
        #region Constructors

        public MongoRepository(IDbContext dbContext)
            : base(dbContext)
        {
        }

        #endregion

        #region Properties

        /// <summary>
        /// Null when the context does not also implement IUnitOfWork, because the cast uses as.
        /// </summary>
        public virtual IUnitOfWork UnitOfWork => DbContext as IUnitOfWork;

        #endregion

        #region Implementation of ICrudRepository

        /// <summary>
        /// Check record before use
        /// </summary>
        /// <param name="filter"></param>
        /// <param name="options"></param>
        /// <returns></returns>
        public virtual IQueryable<T> Get(FilterDefinition<T> filter, FindOptions options = null)
        {
            // Only the filter and options run on the server; ToEnumerable streams the results and
            // AsQueryable wraps them, so any further LINQ operators a caller applies run in memory
            // over the fetched documents.
            return GetCollection().Find(filter, options).ToEnumerable().AsQueryable();
        }

        public virtual bool Delete(Expression<Func<T, bool>> predicate)
        {
            // The audit provider is consulted only when the context supports auditing, because &&
            // short-circuits; the same two-part check guards every write method below.
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                // The delete runs inside the callback with the session the audit provider
                // supplies, so the provider decides the session in which the deletion happens.
                var result = DbContext.AuditProvider.AuditDeleteEntity(predicate, session =>
                {
                    var result = GetCollection()
                        .DeleteMany(session, predicate);

                    // DeleteMany removes every match, not just one. The result is true only when
                    // the server acknowledged and at least one document was removed, so a
                    // predicate matching nothing yields false. IsAcknowledged is tested first
                    // because the counts of an unacknowledged result cannot be read.
                    return result.IsAcknowledged && result.DeletedCount > 0;
                });

                return result;
            }
            else
            {
                var result = GetCollection().DeleteMany(predicate);

                return result.IsAcknowledged && result.DeletedCount > 0;
            }
        }

        public virtual async Task<bool> DeleteAsync(Expression<Func<T, bool>> predicate, CancellationToken ct = default)
        {
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                var result = await DbContext.AuditProvider.AuditDeleteEntityAsync(predicate, async (session, ctx) =>
                {
                    var result = GetCollection()
                        .DeleteMany(session, predicate);

                    return await Task.FromResult(result.IsAcknowledged && result.DeletedCount > 0);
                }, ct);

                return result;
            }
            else
            {
                // Without auditing, ct goes directly to the async driver call.
                var result = await GetCollection().DeleteManyAsync(predicate, ct);
                return result.IsAcknowledged && result.DeletedCount > 0;
            }
        }

        public virtual bool Delete(FilterDefinition<T> filter, DeleteOptions options = null)
        {
            // Same flow as the predicate overload, but the options (such as collation) travel with
            // the filter on both paths.
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                var result = DbContext.AuditProvider.AuditDeleteEntity(filter, session =>
                {
                    var result = GetCollection()
                        .DeleteMany(session, filter, options);

                    return result.IsAcknowledged && result.DeletedCount > 0;
                });

                return result;
            }
            else
            {
                var result = GetCollection().DeleteMany(filter, options);
                return result.IsAcknowledged && result.DeletedCount > 0;
            }
        }

        public virtual async Task<bool> DeleteAsync(FilterDefinition<T> filter, DeleteOptions options = null, CancellationToken ct = default)
        {
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                var result = await DbContext.AuditProvider.AuditDeleteEntityAsync(filter, async (session, ctx) =>
                {
                    var result = GetCollection()
                        .DeleteMany(session, filter, options);

                    return await Task.FromResult(result.IsAcknowledged && result.DeletedCount > 0);
                }, ct);

                return result;
            }
            else
            {
                var result = await GetCollection().DeleteManyAsync(filter, options, ct);
                return result.IsAcknowledged && result.DeletedCount > 0;
            }
        }

        public virtual T Add(T item)
        {
            // Invoked before either insert path, so it runs for audited and plain inserts alike;
            // the update and delete methods do not call it.
            DbContext.ExecuteOnDemandMigrationForApplication<T>();

            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                // The callback's bool is discarded; the method returns the item it was given,
                // which the driver may have filled in with a generated id during InsertOne.
                DbContext.AuditProvider.AuditInsertEntity(item, session =>
                {
                    GetCollection().InsertOne(session, item);
                    return true;
                });
            }
            else
            {
                GetCollection().InsertOne(item);
            }

            return item;
        }

        public virtual async Task<T> AddAsync(T item, CancellationToken ct = default)
        {
            await DbContext.ExecuteOnDemandMigrationForApplicationAsync<T>(ct);

            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                // Here the value returned by the audit call becomes the result, and the callback
                // sets that value to the inserted item.
                var result = await DbContext.AuditProvider.AuditInsertEntityAsync(item, async (session, cancellationToken) =>
                {
                    await GetCollection().InsertOneAsync(session, item, cancellationToken: cancellationToken);
                    return item;
                }, ct);

                return result;
            }
            else
            {
                await GetCollection().InsertOneAsync(item, cancellationToken: ct);
                return item;
            }
        }

        public virtual void Add(IEnumerable<T> items)
        {
            DbContext.ExecuteOnDemandMigrationForApplication<T>();

            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                // With auditing, each item is inserted and audited on its own, one call per item,
                // instead of as a single batch.
                foreach (var item in items)
                {
                    DbContext.AuditProvider.AuditInsertEntity(item, session =>
                    {
                        GetCollection().InsertOne(session, item);
                        return true;
                    });
                }
            }
            else
            {
                // Without auditing, the whole sequence goes in one InsertMany call.
                GetCollection().InsertMany(items);
            }
        }

        public virtual void AddMany(IEnumerable<T> items)
        {
            // Forwards to Add(IEnumerable<T>), with the same migration and audit behaviour.
            Add(items);
        }

        public virtual bool Update(FilterDefinition<T> filter, UpdateDefinition<T> update)
        {
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                // The provider receives the filter and update and passes a filter and update
                // (xFilter, xUpdate) back to the callback; the callback applies those, not the
                // originals.
                var result = DbContext.AuditProvider.AuditUpdateEntity(filter, update, (session, xFilter, xUpdate) =>
                {
                    return GetCollection()
                        .UpdateOne(session, xFilter, xUpdate);
                });

                // UpdateOne changes at most the first matching document. ModifiedCount is 0 when
                // nothing matched or when the update left the document unchanged, for example when
                // it sets a field to its current value, and both cases return false.
                return result.IsAcknowledged && result.ModifiedCount > 0;
            }
            else
            {
                var result = GetCollection().UpdateOne(filter, update);
                return result.IsAcknowledged && result.ModifiedCount > 0;
            }
        }

        public virtual T Update(Expression<Func<T, bool>> expression, T item)
        {
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                // The replace result is not used; this overload returns the passed item whether or
                // not a document matched.
                var result = DbContext.AuditProvider.AuditReplaceEntity(expression, item, session =>
                {
                    return GetCollection()
                        .ReplaceOne(session, expression, item);
                });
            }
            else
            {
                var result = GetCollection().ReplaceOne(expression, item);
            }

            return item;
        }

        public virtual async Task<T> UpdateAsync(Expression<Func<T, bool>> expression, T item, CancellationToken ct = default)
        {
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                var result = await DbContext.AuditProvider.AuditReplaceEntityAsync(expression, item, async (session, cancellationToken) =>
                {
                    return await GetCollection()
                        .ReplaceOneAsync(session, expression, item, cancellationToken: ct);
                }, ct);
            }
            else
            {
                var result = await GetCollection().ReplaceOneAsync(expression, item, cancellationToken: ct);
            }

            return item;
        }

        public virtual bool Update(FilterDefinition<T> filter, T item, ReplaceOptions options = null)
        {
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                var result = DbContext.AuditProvider.AuditReplaceEntity(filter, item, session =>
                {
                    return GetCollection()
                        .ReplaceOne(session, filter, item, options);
                });

                // Returns false when the replacement equals the stored document, since
                // ModifiedCount is then 0 even though a document matched.
                return result.IsAcknowledged && result.ModifiedCount > 0;
            }
            else
            {
                var result = GetCollection().ReplaceOne(filter, item, options);
                return result.IsAcknowledged && result.ModifiedCount > 0;
            }
        }

        public virtual async Task<bool> UpdateAsync(FilterDefinition<T> filter, T item, ReplaceOptions options = null, CancellationToken ct = default)
        {
            if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
            {
                var result = await DbContext.AuditProvider.AuditReplaceEntityAsync(filter, item, async (session, cancellationToken) =>
                {
                    return await GetCollection()
                        .ReplaceOneAsync(session, filter, item, options, cancellationToken);
                }, ct);

                return result.IsAcknowledged && result.ModifiedCount > 0;
            }
            else
            {
                var result = await GetCollection().ReplaceOneAsync(filter, item, options, ct);
                return result.IsAcknowledged && result.ModifiedCount > 0;
            }
        }

        #endregion
    }

    /// <summary>
    /// Adds id-based operations for entities that expose an Id of type TKey; all of them build
    /// their filter through GetByIdFilter.
    /// </summary>
    public class MongoRepository<TEntity, TKey> : MongoRepository<TEntity>, IRepository<TEntity, TKey>
        where TEntity : class, IEntity<TKey>, new()
    {
        public MongoRepository(IDbContext dbContext)
         : base(dbContext)
        {
        }

        #region Methods For IReadOnlyRepository

        protected virtual FilterDefinition<TEntity> GetByIdFilter(TKey id)
        {
            // String ids are matched case-insensitively by an anchored regular expression; other
            // key types use plain equality.
            if (typeof(TKey) == typeof(string))
            {
                // Example: id "Ab.1" is lowercased to "ab.1", and Regex.Escape turns the dot into
                // "\.", giving /^ab\.1$/i. That pattern matches "AB.1" but not "AB21" or "xab.1".
                var likeFilter = $"/^{System.Text.RegularExpressions.Regex.Escape((id as string).ToLowerInvariant())}$/i";
                var expressionFilter = new BsonRegularExpression(likeFilter);

                // Id is cast to object because the Regex filter takes an object-typed field
                // expression, whatever TKey is.
                return Builders<TEntity>.Filter.Regex(i => (object)i.Id, expressionFilter);
            }
            else
            {
                return Builders<TEntity>.Filter.Eq(i => i.Id, id);
            }
        }

        public virtual TEntity GetById(TKey id)
        {
            // Null when no document matches; with string ids several case variants can match, and
            // the first one returned wins.
            var result = Get(GetByIdFilter(id))
                .FirstOrDefault();

            return result;
        }

        #endregion

        #region Methods For ICrudRepository

        public virtual bool Delete(TKey id)
        {
            return Delete(GetByIdFilter(id));
        }

        public virtual Task<bool> DeleteAsync(TKey id, CancellationToken ct = default)
        {
            // ct is passed by name because the filter overload has DeleteOptions between the
            // filter and the token.
            return DeleteAsync(GetByIdFilter(id), ct: ct);
        }

        public virtual bool Update(TEntity item)
        {
            if (item == null)
                throw new ArgumentNullException(nameof(item));

            // Replaces the whole stored document whose id matches item.Id (case-insensitively for
            // string ids) with item.
            return Update(GetByIdFilter(item.Id), item);
        }

        public virtual Task<bool> UpdateAsync(TEntity item, CancellationToken ct = default)
        {
            if (item == null)
                throw new ArgumentNullException(nameof(item));

            return UpdateAsync(GetByIdFilter(item.Id), item, ct: ct);
        }

        #endregion
    }
}
