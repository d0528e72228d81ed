/*
 * Adds to the writable repository one asynchronous paged query, combining a filter expression with
 * sequential paging parameters for entities that expose a sequence position.
 */
using System.Linq.Expressions;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;

namespace ALTEVO.Core.Persistence.Pagination;

public interface IPagedRepository<T> : IRepository<T>, IReadOnlyRepository<T>, IRepository
    where T : class, IPaginable, new()
{
    Task<CollectionResult<T>> FindPagedAsync(Expression<System.Func<T, bool>> filter,
        SequentialPagingFilter pagingParams, CancellationToken ct = default(CancellationToken));
}
