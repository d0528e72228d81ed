/*
 * Declares MongoDB-specific contracts: application info that adds a collection name prefix, and a
 * repository that extends the generic repository contracts. Its overloads take driver filters,
 * update definitions and option objects.
 */
using ALTEVO.Core.Paging;
using MongoDB.Bson;
using MongoDB.Driver;
using System.ComponentModel.DataAnnotations;
using System.Linq;
using System.Linq.Expressions;
using System.Security.Cryptography;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb
{
    public interface IMongoDbApplicationInfo : IDbApplicationInfo
    {
        /// <summary>
        /// Gets the application collection name prefix which is able to store temporary documents, system documents or search documents in same database.
        /// </summary>
        string CollectionNamePrefix { get; }
    }

    public interface IMongoRepository<T> : IRepository<T>, IReadOnlyRepository<T>
        where T : class, new()
    {
        /// <summary>
        /// Filter-based query with optional FindOptions, returned as IQueryable.
        /// </summary>
        IQueryable<T> Get(FilterDefinition<T> filter, FindOptions options = null);
        /// <summary>
        /// Applies an update definition, whereas the next overload replaces the whole matched
        /// document; both report the outcome as bool.
        /// </summary>
        bool Update(FilterDefinition<T> filter, UpdateDefinition<T> update);
        bool Update(FilterDefinition<T> filter, T item, ReplaceOptions options = null);
        Task<bool> UpdateAsync(FilterDefinition<T> filter, T item, ReplaceOptions options = null, CancellationToken ct = default);
        /// <summary>
        /// Deletes by driver filter with optional DeleteOptions.
        /// </summary>
        bool Delete(FilterDefinition<T> filter, DeleteOptions options = null);
        Task<bool> DeleteAsync(FilterDefinition<T> filter, DeleteOptions options = null, CancellationToken ct = default);
    }
}
