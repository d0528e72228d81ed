/*
 * Gives query access to one MongoDB collection per entity type, fetched from the shared IDbContext
 * on each call. Queries are built as driver LINQ queryables, so filters compose and are sent to
 * the server.
 */
using MongoDB.Driver;
using MongoDB.Driver.Linq;
using ALTEVO.Core.Paging.Contracts;
using System;
using System.Linq;
using System.Linq.Expressions;
using System.Threading;

namespace ALTEVO.Core.Persistence.MongoDb
{
    public class ReadOnlyRepository<TEntity> : IReadOnlyRepository<TEntity>
        where TEntity : class
    {
        public ReadOnlyRepository(IDbContext dbContext)
        {
            this.DbContext = dbContext;
        }

        protected IDbContext DbContext { get; }

        protected virtual IMongoCollection<TEntity> GetCollection()
        {
            return DbContext.GetCollection<TEntity>();
        }

        protected virtual IFilteredMongoCollection<TEntity> GetCollectionOfType()
        {
            // OfType narrows the collection to documents of type TEntity.
            return DbContext.GetCollection<TEntity>().OfType<TEntity>();
        }

        #region Methods For IReadOnlyRepository

        public virtual IQueryable<TEntity> GetAll()
        {
            return GetCollection().AsQueryable();
        }

        public virtual IQueryable<TEntity> Get(Expression<Func<TEntity, bool>> expression)
        {
            // Builds on GetAll, so an override of GetAll changes every expression-based query.
            return GetAll().Where(expression);
        }

        public virtual TEntity Single(Expression<Func<TEntity, bool>> expression)
        {
            // Throws when zero or more than one document matches; SingleOrDefault returns null for
            // zero matches but still throws for several.
            return Get(expression).Single();
        }

        public virtual TEntity SingleOrDefault(Expression<Func<TEntity, bool>> expression)
        {
            return Get(expression).SingleOrDefault();
        }

        /// <summary>
        /// Marked obsolete with error set to true, so any call to it fails to compile.
        /// </summary>
        [Obsolete("Prefer use Get(expression).Any() or GetAll().Any(expression) methods instead.", true)]
        public virtual bool CheckRecordExists(Expression<Func<TEntity, bool>> expression)
        {
            return Get(expression).Any();
        }

        #endregion

        public virtual bool CollectionExists()
        {
            var collection = GetCollection();

            // The estimated count comes from collection metadata, so an existing but empty
            // collection reports false, just as a missing one does.
            var count = collection.EstimatedDocumentCount(cancellationToken: CancellationToken.None);

            return count > 0;
        }
    }
}
