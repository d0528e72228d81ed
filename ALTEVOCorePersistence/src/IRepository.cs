using System.Collections.Generic;
using System.Linq.Expressions;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Domain;

namespace ALTEVO.Core.Persistence;

/// <summary>
/// Provide the possibilty to perform write and read operations on a certain type of entity.
/// 
/// !! NOTE !!: 
/// - Complete (Sync) or CompleteAsync (should be called if performing write operations).
/// </summary>
/// <typeparam name="TEntity">Type of the entity on which the repository will operate</typeparam>
public interface IRepository<TEntity> : IReadOnlyRepository<TEntity>, IRepository
    where TEntity : class, new()
{
    /// <summary>
    /// Delete an entity from the database based on the specified filter.
    /// </summary>
    bool Delete(Expression<System.Func<TEntity, bool>> expression);

    /// <summary>
    /// Delete an entity from the database based on the specified filter.
    /// </summary>    
    Task<bool> DeleteAsync(Expression<System.Func<TEntity, bool>> expression,
        CancellationToken ct = default(CancellationToken));

    /// <summary>
    /// Add an entity into the database.
    /// </summary>
    TEntity Add(TEntity item);

    /// <summary>
    /// Add an entity into the database.
    /// </summary>
    Task<TEntity> AddAsync(TEntity item, CancellationToken ct = default(CancellationToken));

    /// <summary>
    /// Updates and entity into the database.
    /// </summary>
    /// <param name="item">The entity that will be used as model when updating a data in the database</param>
    /// <param name="expression">An expression used to track a row in the database</param>
    TEntity Update(Expression<System.Func<TEntity, bool>> expression, TEntity item);

    /// <summary>
    /// Updates and entity into the database.
    /// </summary>
    /// <param name="item">The entity that will be used as model when updating a data in the database</param>
    /// <param name="expression">An expression used to track a row in the database</param>
    Task<TEntity> UpdateAsync(Expression<System.Func<TEntity, bool>> expression, TEntity item,
        CancellationToken ct = default(CancellationToken));

    /// <summary>
    /// Add a collection of data in the database at once.
    /// </summary>
    void AddMany(IEnumerable<TEntity> items);

    /// <summary>
    /// Represent a work which can be commit or cancelled in an atomic manner.
    /// </summary>
    IUnitOfWork UnitOfWork { get; }
}


/// <summary>
/// Provide the possibilty to perform write and read operations on a certain type of entity.
/// 
/// !! NOTE !!: 
/// - Complete (Sync) or CompleteAsync (should be called if performing write operations).
/// </summary>
/// <typeparam name="TEntity">Type of the entity on which the repository will operate</typeparam>
/// <typeparam name="TKey">Type of the id (please note that even if the id is named "Id" it does not mean the is sequential in teh db)</typeparam>
public interface IRepository<TEntity, TKey> : IRepository<TEntity>, IReadOnlyRepository<TEntity>, IRepository,
    IReadOnlyRepository<TEntity, TKey> where TEntity : class, IEntity<TKey>, new()
{
    /// <summary>
    /// Deletes an entity from the database with an specified id.
    /// </summary>
    bool Delete(TKey id);

    /// <summary>
    /// Deletes an entity from the database with an specified id.
    /// </summary>
    Task<bool> DeleteAsync(TKey id, CancellationToken ct = default(CancellationToken));

    /// <summary>
    /// Updates an existing entity. Entity id must be specified.
    /// </summary>
    bool Update(TEntity item);

    /// <summary>
    /// Updates an existing entity. Entity id must be specified.
    /// </summary>
    Task<bool> UpdateAsync(TEntity item, CancellationToken ct = default(CancellationToken));
}
