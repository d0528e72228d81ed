using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts.Licenses;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientApplicationsEndpoint
{
    /// <summary>
    /// Gets all applications.
    /// </summary>
    /// <param name="pagingFilter">Request paging parameters.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection with applications.</returns>
    Task<CollectionResult<ApplicationLicenseModel>> GetAllAsync(PagingFilter pagingFilter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets aggregated applications by package codes.
    /// </summary>
    /// <param name="pagingFilter">Request paging parameters.</param>
    /// <param name="filter">License filter.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection with aggregated applications.</returns>
    Task<CollectionResult<ApplicationLicenseModelAggregatedByPackageCode>> GetApplicationsAggregatedByPackageCodeAsync(PagingFilter pagingFilter,
        ApplicationLicenseFilter filter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets recent applications.
    /// </summary>
    /// <param name="pagingFilter">Request paging parameters.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection with recent applications.</returns>
    Task<CollectionResult<ApplicationLicenseModel>> GetRecentsAsync(PagingFilter pagingFilter,  CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets favorite applications.
    /// </summary>
    /// <param name="pagingFilter">Request paging parameters.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>Collection with favorite applications.</returns>
    Task<CollectionResult<ApplicationLicenseModel>> GetFavoritesAsync(PagingFilter pagingFilter, CancellationToken ct = new CancellationToken());
}
