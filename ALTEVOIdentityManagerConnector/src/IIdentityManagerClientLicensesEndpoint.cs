using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Describes IdentityManager endpoints that can be consumed by other services.
/// </summary>
public interface IIdentityManagerClientLicensesEndpoint
{
    /// <summary>
    /// Gets collection of licenses.
    /// </summary>
    /// <param name="licenseFilter">Filter attributes to filter results.</param>
    /// <param name="pagingFilter">Paging filter attributes.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>License search result.</returns>
    Task<CollectionResult<LicenseModelSummary>> GetAllAsync(LicenseFilter licenseFilter = null, PagingFilter pagingFilter = null, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets aggregated collection of licenses by packages.
    /// </summary>
    /// <param name="licenseFilter">Filter attributes to filter results.</param>
    /// <param name="pagingFilter">Paging filter attributes.</param>
    /// <param name="ct">Async cancellation token.</param>
    /// <returns>License search result by packages.</returns>
    Task<CollectionResult<LicenseModelAggregatedByPackageCode>> GetLicenseAggregatedByPackageCodeAsync(LicenseFilter licenseFilter, PagingFilter pagingFilter, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets license by id.
    /// </summary>
    /// <param name="ct">async cancellation token</param>
    /// <param name="id">license unique id</param>
    /// <returns>LicenseModel</returns>
    [Obsolete("Use GetByIdAsync instead.")]
    Task<LicenseModel> GetById(string id, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Gets license by id.
    /// </summary>
    /// <param name="ct">async cancellation token</param>
    /// <param name="id">license unique id</param>
    /// <returns>LicenseModel</returns>
    Task<LicenseModel> GetByIdAsync(string id, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Creates a new license. Requested codes must be valid otherwise BadRequestException is thrown.
    /// </summary>
    /// <param name="model">license create model</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>created LicenseModel</returns>
    Task<LicenseModel> CreateAsync(LicenseModelCreate model, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Creates a new license with roles. Requested codes must be valid otherwise BadRequestException is thrown.
    /// </summary>
    /// <param name="model">license create model</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>created LicenseModel</returns>
    Task<CollectionResult<LicenseModel>> CreateWithDefaultRolesAsync(LicenseModelCreate model, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Update license values for license id.
    /// </summary>
    /// <param name="id">unique license id</param>
    /// <param name="model">model with new values</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>updated LicenseModel</returns>
    Task<LicenseModel> UpdateLicenseAsync(string id, LicenseModelUpdate model, CancellationToken ct = new CancellationToken());

    /// <summary>
    /// Revoke license for id.
    /// </summary>
    /// <param name="id">unique license id</param>
    /// <param name="ct">async cancellation token</param>
    /// <returns>true if the license has been revoked; otherwise, false.</returns>
    Task<bool> RevokeAsync(string id, CancellationToken ct = new CancellationToken());
}
