/*
 * Turns paging and entity-state filter objects into query-string arguments on a Pathoschild fluent
 * HTTP request, so client calls can chain them before sending. Each method returns the request
 * unchanged when its filter is null.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Pathoschild.Http.Client;

namespace ALTEVO.FenixAvaConnector.Client
{
    public static class ClientHelper
    {
        /// <summary>
        /// Adds Offset and Limit arguments named by nameof, so a filter with Offset 20 and Limit 10
        /// adds Offset=20 and Limit=10.
        /// </summary>
        public static IRequest WithPagingFilter(this IRequest request, PagingFilter pagingFilter)
        {
            if (pagingFilter is not null)
            {
                // The result of WithArgument is reassigned so later arguments and the returned
                // value build on it.
                request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            }

            if (pagingFilter is not null)
            {
                request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
            }

            return request;
        }

        /// <summary>
        /// Adds the Unreleased, Released, Undeleted and Deleted flags in that order, each named
        /// after its property.
        /// </summary>
        public static IRequest WithBaseEntityFilter(this IRequest request, BaseEntityFilter baseEntityFilter)
        {
            if (baseEntityFilter is not null)
            {
                request = request.WithArgument(nameof(baseEntityFilter.Unreleased), baseEntityFilter.Unreleased);
            }

            if (baseEntityFilter is not null)
            {
                request = request.WithArgument(nameof(baseEntityFilter.Released), baseEntityFilter.Released);
            }

            if (baseEntityFilter is not null)
            {
                request = request.WithArgument(nameof(baseEntityFilter.Undeleted), baseEntityFilter.Undeleted);
            }

            if (baseEntityFilter is not null)
            {
                request = request.WithArgument(nameof(baseEntityFilter.Deleted), baseEntityFilter.Deleted);
            }

            return request;
        }
    }
}
