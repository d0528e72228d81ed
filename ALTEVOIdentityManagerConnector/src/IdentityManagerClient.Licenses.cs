/*
 * Wraps the license REST endpoints: reading one license, listing licenses aggregated by package
 * code with paging and optional filters, deleting a license and updating one. Each method first
 * checks cancellation, then builds a path under ApiVersionPrefix with any id escaped, and logs the
 * combined URI. It then passes the request through AddAuthenticationAndHeaders and only afterwards
 * sets options and reads the response, which is the point where the request is sent.
 */
#nullable enable
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// REST API connector
/// </summary>
public partial class IdentityManagerClient
{
    /// <summary>
    /// Retrieves license.
    /// </summary>
    /// <param name="id">Identifier.</param>
    /// <param name="cancellationToken">The cancellation instruction.</param>
    /// <returns>Response containing license</returns>
    public async Task<LicenseModel?> GetLicenseAsync(
        string id,
        CancellationToken cancellationToken = default(CancellationToken))
    {
        // Stops before any path building or logging if cancellation was already requested.
        cancellationToken.ThrowIfCancellationRequested();

        // Escaping keeps the id inside one path segment, so an id of "a/b" becomes "a%2Fb" rather
        // than adding a segment.
        var path = $"{ApiVersionPrefix}/Licenses/{Uri.EscapeDataString(id)}";

        Logger.LogDebug($"Retrieving license from {this.CombineUri(path)}");

        var request = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(path), cancellationToken);

        // With throwOnError false, an error status does not raise an exception here, and the
        // result comes from reading the response body as a nullable LicenseModel.
        return await request.WithOptions(throwOnError: false).WithCancellationToken(cancellationToken).As<LicenseModel?>();
    }

    /// <summary>
    /// Retrieves collection of licenses.
    /// </summary>
    /// <param name="pagingFilter">The paging instruction.</param>
    /// <param name="licenseFilter">Optional. Filtering instruction for licenses.</param>
    /// <param name="cancellationToken">The cancellation instruction.</param>
    /// <returns>Collection of license models.</returns>
    public async Task<Core.Paging.Contracts.CollectionResult<LicenseModelAggregatedByPackageCode>?> GetAggregatedLicensesAsync(
        PagingFilter pagingFilter,
        LicenseFilter? licenseFilter = default(LicenseFilter?),
        CancellationToken cancellationToken = default(CancellationToken))
    {
        cancellationToken.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/Licenses/AggregatedByPackageCode";

        Logger.LogDebug($"Retrieving licenses from {this.CombineUri(path)}");

        // The properties of pagingFilter become query arguments on the request.
        var request = (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(path), cancellationToken))
            .WithOptions(throwOnError: false)
            .WithCancellationToken(cancellationToken)
            .WithArguments(pagingFilter);

        if (licenseFilter is not null)
        {
            // The dates are saved and then cleared on the filter so that WithArguments does not
            // add them in its own format; they are added below as UTC round-trip strings. After
            // the call, the caller's LicenseFilter object has ValidFrom and ValidTo set to null.
            DateTime? validFrom = licenseFilter.ValidFrom;
            DateTime? validTo = licenseFilter.ValidTo;

            licenseFilter.ValidFrom = null;
            licenseFilter.ValidTo = null;

            request = request.WithArguments(licenseFilter);
            if (validFrom.HasValue)
            {
                // ToUniversalTime followed by "o" gives an ISO 8601 string ending in Z, so the
                // server gets the same instant whatever the local time zone is; a value of
                // Unspecified kind is treated as local time.
                request = request.WithArgument("validFrom", validFrom.Value.ToUniversalTime().ToString("o"));
            }

            if (validTo.HasValue)
            {
                request = request.WithArgument("validTo", validTo.Value.ToUniversalTime().ToString("o"));
            }
        }

        return await request.As<Core.Paging.Contracts.CollectionResult<LicenseModelAggregatedByPackageCode>>();
    }

    /// <summary>
    /// Delete license.
    /// </summary>
    /// <param name="id">Identifier.</param>
    /// <param name="cancellationToken">The cancellation instruction.</param>
    /// <returns>Indicates whether delete was success</returns>
    public async Task<bool> DeleteLicenseAsync(
        string id,
        CancellationToken cancellationToken = default(CancellationToken))
    {
        cancellationToken.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/Licenses/{Uri.EscapeDataString(id)}";

        Logger.LogDebug($"Delete license {this.CombineUri(path)}");

        var request = await this.AddAuthenticationAndHeaders(this.Client.DeleteAsync(path), cancellationToken);

        // Here throwOnError is true, so an error status throws instead of returning false, unlike
        // the other methods in this file.
        var response =  await request.WithOptions(throwOnError: true).WithCancellationToken(cancellationToken).AsResponse();

        // Only 204 No Content counts as success, so a 200 response that carries a body returns
        // false.
        return response.Status == HttpStatusCode.NoContent;
    }

    /// <summary>
    /// Updates license by identifier.
    /// </summary>
    /// <param name="id">Identifier.</param>
    /// <param name="model">Request body.</param>
    /// <param name="cancellationToken">The cancellation instruction.</param>
    /// <returns>Detailed information about license model.</returns>
    public async Task<LicenseModel?> UpdateLicenseAsync(
        string id,
        LicenseModelUpdate model,
        CancellationToken cancellationToken = default(CancellationToken))
    {
        cancellationToken.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/Licenses/{Uri.EscapeDataString(id)}";

        Logger.LogDebug($"Update license {this.CombineUri(path)}");

        // The model is sent as the PUT body, and the response body becomes the returned
        // LicenseModel; an error status does not throw.
        var request = await this.AddAuthenticationAndHeaders(this.Client.PutAsync(path, model), cancellationToken);

        return await request.WithOptions(throwOnError: false).WithCancellationToken(cancellationToken).As<LicenseModel?>();
    }
}
