using System;
using System.Linq;
using System.Linq.Expressions;
using System.Threading;
using System.Threading.Tasks;
using MongoDB.Driver;

namespace ALTEVO.Core.Persistence.MongoDb.Audit
{
    /// <summary>
    /// Represents the audit provider interface.
    /// </summary>
    public interface IAuditProvider
    {
        /// <summary>
        /// Gets a value indicates whether audit is enabled for the current <typeparamref name="TEntity"/>.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        bool IsEntityAuditEnabled<TEntity>();

        /// <summary>
        /// Enables audit for the current <typeparamref name="TEntity"/>.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="ct">The cancellation token.</param>
        Task EnableEntityAuditAsync<TEntity>(CancellationToken ct = default);

        /// <summary>
        /// Disables audit for the current <typeparamref name="TEntity"/>.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="ct">The cancellation token.</param>
        Task<bool> DisableEntityAuditAsync<TEntity>(CancellationToken ct = default);

        /// <summary>
        /// Inserts the specified entity and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <typeparam name="TResult">The type of the result.</typeparam>
        /// <param name="entity">The entity.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        /// <param name="ct">The cancellation token.</param>
        Task<TResult> AuditInsertEntityAsync<TEntity, TResult>(TEntity entity, Func<IClientSessionHandle, CancellationToken, Task<TResult>> inAuditScope, CancellationToken ct = default);

        /// <summary>
        /// Inserts the specified entity and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <typeparam name="TResult">The type of the result.</typeparam>
        /// <param name="entity">The entity.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        TResult AuditInsertEntity<TEntity, TResult>(TEntity entity, Func<IClientSessionHandle, TResult> inAuditScope);

        /// <summary>
        /// Updates one document matched by the specified filter definition and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="filter">The filter to match an entity for update.</param>
        /// <param name="update">The update definition to apply to the matched entity.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        UpdateResult AuditUpdateEntity<TEntity>(FilterDefinition<TEntity> filter, UpdateDefinition<TEntity> update, Func<IClientSessionHandle, FilterDefinition<TEntity>, UpdateDefinition<TEntity>, UpdateResult> inAuditScope);

        /// <summary>
        /// Replaces an entity using the provided expression and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="expression">The expression to find an entity for replace.</param>
        /// <param name="entity">The new entity used for replacement.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        /// <param name="ct">The cancellation token.</param>
        Task<ReplaceOneResult> AuditReplaceEntityAsync<TEntity>(Expression<Func<TEntity, bool>> expression, TEntity entity, Func<IClientSessionHandle, CancellationToken, Task<ReplaceOneResult>> inAuditScope, CancellationToken ct = default);

        /// <summary>
        /// Replaces an entity using the provided expression and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="expression">The expression to find an entity for replace.</param>
        /// <param name="entity">The new entity used for replacement.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        ReplaceOneResult AuditReplaceEntity<TEntity>(Expression<Func<TEntity, bool>> expression, TEntity entity, Func<IClientSessionHandle, ReplaceOneResult> inAuditScope);

        /// <summary>
        /// Replaces an entity using the filter and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="filter">The filter to find an entity for replace.</param>
        /// <param name="entity">The new entity used for replacement.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        /// <param name="ct">The cancellation token.</param>
        Task<ReplaceOneResult> AuditReplaceEntityAsync<TEntity>(FilterDefinition<TEntity> filter, TEntity entity, Func<IClientSessionHandle, CancellationToken, Task<ReplaceOneResult>> inAuditScope, CancellationToken ct = default);

        /// <summary>
        /// Replaces an entity using the filter and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="filter">The filter to find an entity for replace.</param>
        /// <param name="entity">The new entity used for replacement.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        ReplaceOneResult AuditReplaceEntity<TEntity>(FilterDefinition<TEntity> filter, TEntity entity, Func<IClientSessionHandle, ReplaceOneResult> inAuditScope);

        /// <summary>
        /// Deletes an entity using the provided expression and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="predicate">The expression to find an entity for remove.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        bool AuditDeleteEntity<TEntity>(Expression<Func<TEntity, bool>> predicate, Func<IClientSessionHandle, bool> inAuditScope);

        /// <summary>
        /// Deletes an entity using the provided expression and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="predicate">The expression to find an entity for remove.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        /// <param name="ct">The cancellation token.</param>
        Task<bool> AuditDeleteEntityAsync<TEntity>(Expression<Func<TEntity, bool>> predicate, Func<IClientSessionHandle, CancellationToken, Task<bool>> inAuditScope, CancellationToken ct = default);

        /// <summary>
        /// Deletes an entity using the filter and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="filter">The filter to find an entity for remove.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        bool AuditDeleteEntity<TEntity>(FilterDefinition<TEntity> filter, Func<IClientSessionHandle, bool> inAuditScope);

        /// <summary>
        /// Deletes an entity using the filter and add an audit log.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        /// <param name="filter">The filter to find an entity for remove.</param>
        /// <param name="inAuditScope">The in audit scope.</param>
        /// <param name="ct">The cancellation token.</param>
        Task<bool> AuditDeleteEntityAsync<TEntity>(FilterDefinition<TEntity> filter, Func<IClientSessionHandle, CancellationToken, Task<bool>> inAuditScope, CancellationToken ct = default);

        /// <summary>
        /// Gets the all of audits.
        /// </summary>
        /// <typeparam name="TEntity">The document type representing a BSON document in the collection.</typeparam>
        IQueryable<AuditEntry> GetHistory<TEntity>();
    }
}
