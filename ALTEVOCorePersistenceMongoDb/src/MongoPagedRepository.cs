using System;
using System.Collections.Generic;
using System.Diagnostics.CodeAnalysis;
using System.Linq;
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

/// <summary>
/// Represents a generic MongoDB repository for handling paginated data operations.
/// </summary>
[SuppressMessage("Code Analyzer", "S2436:Types and methods should not have too many generic parameters.", Justification = "This is the way the class is designed! Do not change!")]
[SuppressMessage("Roslynator", "RCS1231:Make parameter ref read-only.", Justification = "This is the way the class is designed! Do not change!")]
public class MongoPagedRepository<T> : MongoRepository<T>, IPagedRepository<T> where T : class, IPaginable, new()
{
	/// <summary>
	/// Default constructor that takes database context.
	/// </summary>
	/// <param name="dbContext">Instance of <see cref="IDbContext"/> to interact with.</param>
	public MongoPagedRepository(IDbContext dbContext)
		: base(dbContext)
	{
	}

	/// <summary>
	/// Adds a new item to the MongoDB collection.
	/// </summary>
	/// <param name="item">The item to add.</param>
	/// <returns>The added item.</returns>
	public override T Add(T item)
	{
		// Every insert gets a fresh ObjectId; because ObjectIds begin with a timestamp, later
		// inserts sort after earlier ones, which is what the paging below relies on.
		item.SequenceId = ObjectId.GenerateNewId();
		return base.Add(item);
	}

	/// <summary>
	/// Asynchronously adds a new item to the MongoDB collection.
	/// </summary>
	/// <param name="item">The item to add.</param>
	/// <param name="ct">The cancellation token.</param>
	/// <returns>A task that represents the asynchronous operation.</returns>
	public override Task<T> AddAsync(T item, CancellationToken ct = default)
	{
		item.SequenceId = ObjectId.GenerateNewId();
		return base.AddAsync(item, ct);
	}

	/// <summary>
	/// Adds multiple items to the MongoDB collection.
	/// </summary>
	/// <param name="items">The items to add.</param>
	public override void AddMany(IEnumerable<T> items)
	{
		items = items.ToList();
		foreach (var l in items)
		{
			// Assigns a new identifier to each item before the batch insert, so any identifiers
			// the items already held are replaced.
			l.SequenceId = ObjectId.GenerateNewId();
		}

		// The list is enumerated again here and yields the same item objects, so they keep the
		// identifiers set above.
		base.AddMany(items);
	}
#pragma warning restore RCS1231

	/// <summary>
	/// Updates an existing item in the MongoDB collection.
	/// </summary>
	/// <param name="expression">The filter expression to identify the item to update.</param>
	/// <param name="item">The updated item.</param>
	/// <returns>The updated item.</returns>
	public override T Update(Expression<Func<T, bool>> expression, T item)
	{
		// Round-trips the identifier through its text form; a null identifier becomes a null
		// string, which the parse does not accept.
		item.SequenceId = ObjectId.Parse(item.SequenceId?.ToString());

		return base.Update(expression, item);
	}

	/// <summary>
	/// Asynchronously updates an existing item in the MongoDB collection.
	/// </summary>
	/// <param name="expression">The filter expression to identify the item to update.</param>
	/// <param name="item">The updated item.</param>
	/// <param name="ct">The cancellation token.</param>
	/// <returns>A task that represents the asynchronous operation.</returns>
	public override Task<T> UpdateAsync(Expression<Func<T, bool>> expression, T item, CancellationToken ct = default)
	{
		item.SequenceId = ObjectId.Parse(item.SequenceId?.ToString());

		return base.UpdateAsync(expression, item, ct);
	}

	/// <summary>
	/// Asynchronously retrieves a paginated list of items based on the provided filter and paging parameters.
	/// </summary>
	/// <param name="filter">An optional filter expression to apply to the query.</param>
	/// <param name="pagingParams">The paging parameters to control the result set.</param>
	/// <param name="ct">An optional cancellation token to cancel the operation.</param>
	/// <returns>A <see cref="CollectionResult{T}"/> containing the paginated items.</returns>
	public virtual async Task<CollectionResult<T>> FindPagedAsync(Expression<Func<T, bool>>? filter, SequentialPagingFilter pagingParams, CancellationToken ct = default)
	{
		var builder = Builders<T>.Filter;
		FilterDefinition<T> mongoFilter;
		if (filter != null)
		{
			mongoFilter = builder.Where(filter);
		}
		else
		{
			mongoFilter = builder.Empty;
		}

		var actualMongoFilter = mongoFilter;

		// Without a last-record id the query starts from the oldest records, or from the newest
		// when going backward.
		if (!string.IsNullOrEmpty(pagingParams.LastRecordId))
		{
			if (pagingParams.Direction == PagingDirection.Previous)
			{
				// Going backward keeps only records older than the cursor; because of the
				// descending sort, the page ends up with the nearest older ones.
				mongoFilter = mongoFilter & builder.Lt(l => l.SequenceId, ObjectId.Parse(pagingParams.LastRecordId));
			}
			else
			{
				mongoFilter = mongoFilter & builder.Gt(l => l.SequenceId, ObjectId.Parse(pagingParams.LastRecordId));
			}
		}

		var sort = Builders<T>.Sort;
		var sortDefinition = pagingParams.Direction == PagingDirection.Previous ?
			sort.Descending(l => l.SequenceId) :
			sort.Ascending(l => l.SequenceId);

		var collection = GetCollection();

		// Counts against the filter without the cursor condition, so the total covers all matching
		// records, not just those after or before the cursor.
		var totalCount = await collection.Find(actualMongoFilter).CountDocumentsAsync();

		List<T> records;

		// Each branch sorts toward the cursor before applying the limit, so the page holds the
		// records closest to it. With ids 1 to 10, cursor 5 and page size 2, Previous returns 4,3
		// and Next returns 6,7.
		if (pagingParams.Direction == PagingDirection.Previous)
		{
			records = await collection
				.Find(mongoFilter)
				.SortByDescending(l => l.SequenceId)
				.Limit(pagingParams.PageSize)
				.ToListAsync();
		}
		else
		{
			records = await collection
				.Find(mongoFilter)
				.SortBy(l => l.SequenceId)
				.Limit(pagingParams.PageSize)
				.ToListAsync();

			// Forward pages are re-sorted newest first so both directions return the same order;
			// in the example above, 6,7 becomes 7,6.
			records = records.OrderByDescending(l => (ObjectId)l.SequenceId).ToList();
		}

		return new CollectionResult<T>
		{
			TotalCount = totalCount,
			Items = records
		};
	}
}
