/*
 * Reads accounts and application licenses from the identity manager API using authenticated GET
 * requests. Each method first checks for cancellation, builds a path under ApiVersionPrefix and
 * logs the combined URL. It then passes the request through AddAuthenticationAndHeaders before
 * adding query arguments, options and the token, and deserializes the body. Only the public
 * GetAccountAsync turns a missing or forbidden account into null; the other methods have no status
 * handling of their own.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector.Exceptions;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts.Licenses;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Net;
using System.Net.Http.Headers;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
///     An <see cref="IdentityManagerClient" /> implementation.
/// </summary>
public partial class IdentityManagerClient
    : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>, IIdentityManagerClient,
        IIdentityManagerClientApplicationsEndpoint, IIdentityManagerClientAuthorizationEndpoint,
        IIdentityManagerClientRightsObjectGroupsEndpoint, IIdentityManagerClientLicensesEndpoint,
        IIdentityManagerClientAccountEndpoint, IIdentityManagerClientProcessEndpoint,
        IIdentityManagerClientRightsObjectGroupOptionsEndpoint, IIdentityManagerClientRolesEndpoint,
        IIdentityManagerClientTenantRequestsEndpoint
{
    /// <summary>
    ///     Get an account by <param name="accountId"> identifier</param>
    /// </summary>
    public async Task<AccountModel?> GetAccountAsync(string accountId, CancellationToken ct = default)
    {
        // A null or empty id is rejected before any request is sent.
        if (string.IsNullOrEmpty(accountId)) throw new ArgumentNullException(nameof(accountId));
        ct.ThrowIfCancellationRequested();

        // Escaping keeps the id inside one path segment, so "a/b" is sent as "a%2Fb" and cannot
        // change the route.
        var uri = $"{ApiVersionPrefix}/Accounts/{Uri.EscapeDataString(accountId)}";

        Logger.LogDebug("Get account-info from {Url}", CombineUri(uri));

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
        // Ignoring HTTP errors makes an error status come back as a response, so its status can be
        // checked below instead of throwing.
        var request2 = request
            .WithOptions(new RequestOptions { IgnoreHttpErrors = true })
            .WithCancellationToken(ct);
        var response = await request2.AsResponse();

        switch (response.Status)
        {
            // A 403 is handled the same way as a 404: it is logged as not found and the caller
            // gets null instead of an error.
            case HttpStatusCode.NotFound or HttpStatusCode.Forbidden:
                Logger.LogWarning("Account '{Id}' not found.", accountId);
                return null;
        }

        // Any other error status, such as 500, throws here, because the request above was told not
        // to throw on errors.
        response.Message.EnsureSuccessStatusCode();

        var model = await response.As<AccountModel>();

        return model;
    }

    /// <inheritdoc />
    async Task<AccountModel> IIdentityManagerClientAccountEndpoint.GetAccountAsync(string accountId,
        CancellationToken ct)
    {
        // This is the explicit interface version, reached only through the interface. It uses the
        // same URL, but it has no 404 or 403 handling, so a missing account is never mapped to
        // null and the result is declared non-nullable.
        if (string.IsNullOrEmpty(accountId)) throw new ArgumentNullException(nameof(accountId));
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Accounts/{Uri.EscapeDataString(accountId)}";

        Logger.LogDebug("Get account-info from {Url}", CombineUri(uri));

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
        var account = await request.WithCancellationToken(ct)
            .As<AccountModel>();

        return account;
    }

    /// <summary>
    ///     Get accounts.
    /// </summary>
    public async Task<CollectionResult<AccountModel>> GetAccountsAsync(PagingFilter pagingFilter,
        CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Accounts";

        Logger.LogDebug("Get accounts from {Url}", CombineUri(uri));

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
        // The paging filter's values are sent as query string arguments on the Accounts URL.
        var request2 =
            request.WithArguments(pagingFilter).WithCancellationToken(ct);
        var accounts =
            await request2
                .As<CollectionResult<AccountModel>>();

        return accounts;
    }

    /// <summary>
    /// Returns the license list from the Applications endpoint, paged by the given filter.
    /// </summary>
    public async Task<CollectionResult<ApplicationLicenseModel>> GetLicensesAsync(PagingFilter pagingFilter,
        CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Applications";

        Logger.LogDebug("Retrieving data from {Url}", CombineUri(uri));

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
        // Setting ignoreHttpErrors to false makes an error status throw instead of being parsed as
        // a collection.
        var request2 = request
            .WithOptions(ignoreHttpErrors: false)
            .WithArguments(pagingFilter).WithCancellationToken(ct);
        var result = await request2.As<CollectionResult<ApplicationLicenseModel>>();
        return result;
    }

    /// <summary>
    ///     Load aggregated licenses by code.
    /// </summary>
    public async Task<CollectionResult<ApplicationLicenseModelAggregatedByPackageCode>>
        GetLicensesAggregatedByPackageCodeAsync(PagingFilter pagingFilter,
            ApplicationLicenseFilter filter, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Applications/AggregatedByPackageCode";

        Logger.LogDebug("Retrieving data from {Url}", CombineUri(uri));

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct);
        // The paging filter and the license filter are both added as arguments, so they are
        // combined into one query string.
        var request2 = request
            .WithOptions(ignoreHttpErrors: false)
            .WithArguments(pagingFilter)
            .WithArguments(filter)
            .WithCancellationToken(ct);
        var result = await request2.As<CollectionResult<ApplicationLicenseModelAggregatedByPackageCode>>();
        return result;
    }
}
