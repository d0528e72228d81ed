using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.ContentManager.Contracts.Primitives.Filters;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using Pathoschild.Http.Client;

namespace ALTEVO.ContentManager.Connector;

/// <summary>
/// These extensions add query arguments only for the values that are set, so an unset value never
/// reaches the server as an empty argument.
/// </summary>
public static class ContentManagerClientHelper
{
    /// <summary>
    /// Sets the data-access-level to run the request.
    /// </summary>
    /// <param name="request">The request being prepared.</param>
    /// <param name="accessLevel">The data-access-level to be used to run the request.</param>
    /// <returns>Returns <paramref name="request"/>.</returns>
    /// <remarks>
    /// If <paramref name="accessLevel"/> is null, no arguments are set.
    /// If <paramref name="accessLevel"/> is not null, the DataAccessLevel argument is set to be used on request.
    /// </remarks>
    public static IRequest WithDataAccessLevel(this IRequest request, DataAccessLevel? accessLevel)
    {
        if (accessLevel.HasValue)
        {
            // The argument name comes from nameof, so renaming this parameter also renames the
            // query argument the server receives.
            request = request.WithArgument(nameof(accessLevel), accessLevel);
        }

        return request;
    }

    /// <summary>
    /// Sets the data-access-level to run the request.
    /// </summary>
    /// <param name="request">The request being prepared.</param>
    /// <param name="accessLevel">The data-access-level to be used to run the request.</param>
    /// <param name="contentAccess">The content-access argument to be used to run the request.</param>
    /// <returns>Returns <paramref name="request"/>.</returns>
    /// <remarks>
    /// If <paramref name="accessLevel"/> is null, no arguments are set.
    /// If <paramref name="accessLevel"/> is not null, the DataAccessLevel argument is set to be used on request.
    /// </remarks>
    public static IRequest WithDataAccessLevel(this IRequest request, DataAccessLevel? accessLevel, ContentAccess? contentAccess)
    {
        if (accessLevel.HasValue)
        {
            // The two values are independent: contentAccess is still sent when accessLevel is
            // null.
            request = request.WithArgument(nameof(accessLevel), accessLevel);
        }
        if (contentAccess.HasValue)
        {
            request = request.WithArgument(nameof(contentAccess), contentAccess);
        }

        return request;
    }

    /// <summary>
    /// Sets the paging to run the request.
    /// </summary>
    /// <param name="request">The request being prepared.</param>
    /// <param name="pagingFilter">The paging argument to be used to run the request.</param>
    /// <returns>Returns <paramref name="request"/>.</returns>
    /// <remarks>
    /// If <paramref name="pagingFilter"/> is null, no arguments are set.
    /// If <paramref name="pagingFilter"/> is not null, Offset and Limit arguments are set to be used on request.
    /// </remarks>
    public static IRequest WithPagingFilter(this IRequest request, PagingFilter? pagingFilter)
    {
        // Offset and Limit are added separately, so a filter holding only a Limit still sends that
        // Limit.
        if (pagingFilter?.Offset != null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
        }
        if (pagingFilter?.Limit != null)
        {
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        return request;
    }

    /// <summary>
    /// Sets the filtering of base-entities items to run the request.
    /// </summary>
    /// <param name="request">The request being prepared.</param>
    /// <param name="baseEntityFilter">The base-entity filter to be used to run the request.</param>
    /// <returns>Returns <paramref name="request"/>.</returns>
    /// <remarks>
    /// If <paramref name="baseEntityFilter"/> is null, no arguments are set.
    /// If <paramref name="baseEntityFilter"/> is not null, Unreleased, Released, Undeleted and Deleted arguments are set to be used on request.
    /// </remarks>
    public static IRequest WithBaseEntityFilter(this IRequest request, BaseEntityFilter? baseEntityFilter)
    {
        // Each of the four state flags is sent only when set; a filter whose flags are all null
        // adds nothing.
        if (baseEntityFilter?.Unreleased != null)
        {
            request = request.WithArgument(nameof(baseEntityFilter.Unreleased), baseEntityFilter.Unreleased);
        }
        if (baseEntityFilter?.Released != null)
        {
            request = request.WithArgument(nameof(baseEntityFilter.Released), baseEntityFilter.Released);
        }
        if (baseEntityFilter?.Undeleted != null)
        {
            request = request.WithArgument(nameof(baseEntityFilter.Undeleted), baseEntityFilter.Undeleted);
        }
        if (baseEntityFilter?.Deleted != null)
        {
            request = request.WithArgument(nameof(baseEntityFilter.Deleted), baseEntityFilter.Deleted);
        }

        return request;
    }

    /// <summary>
    /// Sets the app-code of the application, that is calling the method on ContentManager client.
    /// </summary>
    /// <param name="request">The request being prepared.</param>
    /// <param name="applicationCode">The application-code value to be used to run the request.</param>
    /// <returns>Returns <paramref name="request"/>.</returns>
    /// <remarks>
    /// If <paramref name="applicationCode"/> is not null, the applicationCode argument is set to be used on request.
    /// </remarks>
    public static IRequest WithApplicationCode(this IRequest request, string? applicationCode)
    {
        // An empty string is treated the same as null and is not sent, unlike the nullable
        // filters, which only skip null values.
        if (!string.IsNullOrEmpty(applicationCode))
        {
            request = request.WithArgument(nameof(applicationCode), applicationCode);
        }

        return request;
    }
}
