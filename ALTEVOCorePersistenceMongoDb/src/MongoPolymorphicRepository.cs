/*
 * Inserts entities into the collection from GetCollectionOfType after running on-demand migration
 * for T and stamping each entity with a new SequenceId. If the context supports auditing and
 * auditing is enabled for T, the insert runs inside a session callback handed to the audit
 * provider. Otherwise the insert runs directly.
 */
using System.Collections.Generic;
using System.Linq.Expressions;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Persistence.Pagination;
using Microsoft.Extensions.DependencyInjection;
using MongoDB.Bson;
using MongoDB.Driver;

namespace ALTEVO.Core.Persistence.MongoDb;

/// <inheritdoc />
public class MongoPolymorphicRepository<T> : MongoPagedRepository<T> where T : class, IPaginable, new()
{
	/// <summary>
	/// Default constructor that takes database context.
	/// </summary>
	/// <param name="dbContext">Instance of <see cref="IDbContext"/> to interact with.</param>
	public MongoPolymorphicRepository(IDbContext dbContext)
		: base(dbContext)
	{
	}

	/// <inheritdoc />
	public override T Add(T item)
	{
		this.DbContext.ExecuteOnDemandMigrationForApplication<T>();
		item.SequenceId = ObjectId.GenerateNewId();
		if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
		{
			// The provider passes in the session, and the insert only happens when the provider
			// invokes this callback.
			bool Func(IClientSessionHandle session)
			{
				GetCollectionOfType().InsertOne(session, item);
				return true;
			}

			// The method returns the item itself, not the callback's result.
			DbContext.AuditProvider.AuditInsertEntity(item, Func);
			return item;
		}

		GetCollectionOfType().InsertOne(item);

		return item;
	}

	///<inheritdoc/>
	public override async Task<T> AddAsync(T item, CancellationToken ct = default)
	{
		await DbContext.ExecuteOnDemandMigrationForApplicationAsync<T>(ct);

		item.SequenceId = ObjectId.GenerateNewId();

		if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
		{
			async Task<T> Func(IClientSessionHandle session, CancellationToken cancellationToken)
			{
				await GetCollectionOfType().InsertOneAsync(session, item, cancellationToken: cancellationToken);
				return item;
			}

			// Unlike the synchronous path, this returns whatever the audit provider returns.
			return await DbContext.AuditProvider.AuditInsertEntityAsync(item, Func, ct);
		}

		await GetCollectionOfType().InsertOneAsync(item, cancellationToken: ct);

		return item;
	}

	/// <inheritdoc />
	public override void Add(IEnumerable<T> items)
	{
		DbContext.ExecuteOnDemandMigrationForApplication<T>();

		// Materialising once keeps the identifiers on the objects that get inserted; a lazy
		// sequence could yield new objects when enumerated again.
		items = items.ToList();
		foreach (var l in items)
		{
			l.SequenceId = ObjectId.GenerateNewId();
		}

		if (DbContext.IsAuditSupported && DbContext.AuditProvider.IsEntityAuditEnabled<T>())
		{
			// Each item gets its own audit call and single insert, rather than one InsertMany.
			foreach (var item in items)
			{
				bool Func(IClientSessionHandle session)
				{
					GetCollectionOfType().InsertOne(session, item);
					return true;
				}

				DbContext.AuditProvider.AuditInsertEntity(item, Func);
			}
		}
		else
		{
			// This enumerates the list a second time and yields the same objects that got
			// identifiers above.
			GetCollectionOfType().InsertMany(items);
		}
	}
}
