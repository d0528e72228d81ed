using System.Linq;
using System.Linq.Expressions;
using ALTEVO.Core.Domain;

namespace ALTEVO.Core.Persistence;

/// <summary>
/// Provides the possibility to perfom read operations on the entities.
/// </summary>
/// <typeparam name="TEntity"></typeparam>
public interface IReadOnlyRepository<TEntity> : IRepository
    where TEntity : class
{
    /// <summary>
    /// Filter the data in the database based on a specified filter.
    /// </summary>
    /// <param name="expression">a filter based on which the rows must be returned</param>
    /// <returns>IQueryable&lt;<see cref="TEntity"/>&gt;. A readonly queryable object</returns>
    IQueryable<TEntity> Get(Expression<System.Func<TEntity, bool>> expression);

    /// <summary>
    /// Query all the data
    /// </summary>
    /// <returns>IQueryable</returns>
    IQueryable<TEntity> GetAll();

    /// <summary>
    /// Use it to retrieve data that you expect to exists in the db without expecting null (e.g Id parameter where u expect a row in the db) 
    /// </summary>
    /// <param name="expression">an filter based on which the rows will be returned from the database</param>
    /// <returns>A result based on a specific filter</returns>
    TEntity Single(Expression<System.Func<TEntity, bool>> expression);

    /// <summary>
    /// Retrieves the single object that matches the specified filter, or null if there is none.
    /// </summary>
    /// <param name="expression">an filter based on which the rows will be returned from the database</param>
    /// <returns>Retrieve the first object that matches the specified filter</returns>
    TEntity SingleOrDefault(Expression<System.Func<TEntity, bool>> expression);

    /// <summary>
    /// Determines whether the collection exist.
    /// </summary>
    bool CollectionExists();

    /// <summary>
    /// Determines whether the record exist on the database based on the specified filter.
    /// </summary>
    [System.Obsolete("Prefer use Get(expression).Any() or GetAll().Any(expression) methods instead.", true)]
    bool CheckRecordExists(Expression<System.Func<TEntity, bool>> expression);
}


/// <summary>
/// Provides the possibility to perfom read operations on the entities.
/// </summary>
/// <typeparam name="TEntity"></typeparam>
/// <typeparam name="TKey"></typeparam>
public interface IReadOnlyRepository<TEntity, TKey> : IReadOnlyRepository<TEntity>, IRepository
    where TEntity : class, IEntity<TKey>
{
    /// <summary>
    /// Retrieves an entity whose id is equal to the sepcified id.
    /// </summary>
    /// <param name="id">Id of the entity which will be returned from the database</param>
    /// <returns>An entity with a certain id</returns>
    TEntity GetById(TKey id);
}
