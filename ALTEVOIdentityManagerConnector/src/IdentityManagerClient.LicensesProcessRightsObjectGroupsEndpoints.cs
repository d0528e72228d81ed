/*
 * Wraps the IdentityManager HTTP endpoints for licenses, the application-release process, rights
 * object group options and rights object groups as explicit interface implementations on the
 * shared client. Each call follows the same sequence: check cancellation, build a resource path
 * under ApiVersionPrefix with escaped identifiers, log the full URI, and let
 * AddAuthenticationAndHeaders prepare the request. It then sets query arguments or a body, and
 * sends. Error statuses throw through the HTTP library, except in RevokeAsync, which inspects the
 * status itself. Overloads without includeOptions or acceptNotFound forward to the fullest
 * overload with false for each missing flag.
 */
using System;
using System.Net;
using System.Net.Http.Headers;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector;

/// <summary>
/// Connector to IdentityManager API.
/// </summary>
public partial class IdentityManagerClient : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>,
    IIdentityManagerClient, IIdentityManagerClientApplicationsEndpoint, IIdentityManagerClientAuthorizationEndpoint,
    IIdentityManagerClientRightsObjectGroupsEndpoint, IIdentityManagerClientLicensesEndpoint,
    IIdentityManagerClientAccountEndpoint, IIdentityManagerClientProcessEndpoint,
    IIdentityManagerClientRightsObjectGroupOptionsEndpoint, IIdentityManagerClientRolesEndpoint,
    IIdentityManagerClientTenantRequestsEndpoint
{
    /// <summary>
    /// Sends the paging filter and the license filter together as query arguments. The validity
    /// dates get special handling so that the server receives them in UTC.
    /// </summary>
    async Task<CollectionResult<LicenseModelSummary>> IIdentityManagerClientLicensesEndpoint.GetAllAsync(LicenseFilter licenseFilter, PagingFilter pagingFilter, CancellationToken ct)
    {
        // Checked before any token or header work, so a token that is already cancelled costs no
        // network traffic.
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Licenses";

        Logger.LogDebug($"Retrieving licenses from {CombineUri(resource)}");

        // ignoreHttpErrors false makes a non-success status throw instead of producing a result,
        // so callers get an exception rather than an empty collection.
        IRequest client = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .WithArguments(pagingFilter);

        // With a null license filter, only the paging arguments go out.
        if (licenseFilter is not null)
        {
            var validFromOrig = licenseFilter.ValidFrom;
            var validToOrig = licenseFilter.ValidTo;

            // The dates are cleared before the filter is turned into query arguments, so they are
            // not sent twice or in the default DateTime format. They are then added back below in
            // their normalized form.
            licenseFilter.ValidFrom = null;
            licenseFilter.ValidTo = null;

            client = client.WithArguments(licenseFilter);

            if (validFromOrig != null)
            {
                // The round-trip "o" format keeps the full precision and offset. For example, a
                // local time in a UTC+2 zone is shifted back two hours before formatting, so every
                // caller sends the same instant whatever the machine's time zone.
                client = client.WithArgument("validFrom", validFromOrig.Value.ToUniversalTime().ToString("o"));
            }
            if (validToOrig != null)
            {
                client = client.WithArgument("validTo", validToOrig.Value.ToUniversalTime().ToString("o"));
            }
        }

        return await client.As<CollectionResult<LicenseModelSummary>>();
    }

    /// <summary>
    /// Uses the same filter and date handling as GetAllAsync but calls the AggregatedByPackageCode
    /// resource and returns a different row type. A change to date handling must be made in both
    /// methods.
    /// </summary>
    async Task<CollectionResult<LicenseModelAggregatedByPackageCode>> IIdentityManagerClientLicensesEndpoint.GetLicenseAggregatedByPackageCodeAsync
        (LicenseFilter licenseFilter, PagingFilter pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Licenses/AggregatedByPackageCode";

        Logger.LogDebug($"Retrieving licenses from {CombineUri(resource)}");

        IRequest client = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .WithArguments(pagingFilter);

        if (licenseFilter is not null)
        {
            var validFromOrig = licenseFilter.ValidFrom;
            var validToOrig = licenseFilter.ValidTo;

            licenseFilter.ValidFrom = null;
            licenseFilter.ValidTo = null;

            client = client.WithArguments(licenseFilter);

            if (validFromOrig != null) 
            {
                client = client.WithArgument("validFrom", validFromOrig.Value.ToUniversalTime().ToString("o"));
            }
            if (validToOrig != null) 
            {
                client = client.WithArgument("validTo", validToOrig.Value.ToUniversalTime().ToString("o"));
            }
        }

        return await client.As<CollectionResult<LicenseModelAggregatedByPackageCode>>();
    }

    [Obsolete("Use GetByIdAsync")]
    async Task<LicenseModel> IIdentityManagerClientLicensesEndpoint.GetById(string id, CancellationToken ct)
    {
        // Kept for compatibility only. It awaits the async variant through Licenses with the same
        // id and token.
        return await Licenses.GetByIdAsync(id, ct);
    }

    async Task<LicenseModel> IIdentityManagerClientLicensesEndpoint.GetByIdAsync(string id, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        // EscapeDataString keeps the id a single path segment, so an id such as "a/b" becomes
        // "a%2Fb". A null id makes this line throw ArgumentNullException before any request is
        // built.
        var resource = $"{ApiVersionPrefix}/Licenses/{Uri.EscapeDataString(id)}";

        Logger.LogDebug($"Retrieving license from {CombineUri(resource)}");

        return await (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .As<LicenseModel>();
    }

    /// <inheritdoc />
    async Task<LicenseModel> IIdentityManagerClientLicensesEndpoint.CreateAsync(LicenseModelCreate model, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Licenses";
        Logger.LogDebug($"Create license {CombineUri(resource)}");

        // The model is passed to PostAsync and becomes the request body. The created license comes
        // back deserialized from the response.
        return await
            (
                await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct)
            )
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .As<LicenseModel>();
    }

    /// <inheritdoc />
    async Task<CollectionResult<LicenseModel>> IIdentityManagerClientLicensesEndpoint.CreateWithDefaultRolesAsync(LicenseModelCreate model, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        // Same body as CreateAsync but a different resource. The result is a collection, because
        // this call can produce more than one license.
        var resource = $"{ApiVersionPrefix}/Licenses/WithDefaultRoles";
        Logger.LogDebug($"Create license {CombineUri(resource)}");

        return await
            (
                await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct)
            )
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .As<CollectionResult<LicenseModel>>();
    }

    /// <summary>
    /// Update license.
    /// </summary>
    /// <param name="id">Identifier of license.</param>
    /// <param name="model">Model for updating license.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>Model with license.</returns>
    async Task<LicenseModel> IIdentityManagerClientLicensesEndpoint.UpdateLicenseAsync(string id, LicenseModelUpdate model, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Licenses/{Uri.EscapeDataString(id)}";
        Logger.LogDebug($"Update license {CombineUri(resource)}");

        // PUT replaces the license at the escaped id. A non-success status throws, as in the other
        // calls.
        return await
            (
                await AddAuthenticationAndHeaders(Client.PutAsync(resource, model), ct)
            )
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .As<LicenseModel>();
    }

    /// <summary>
    /// Revoke license.
    /// </summary>
    /// <param name="id">Identifier of license.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>True when revoking license was successful.</returns>
    async Task<bool> IIdentityManagerClientLicensesEndpoint.RevokeAsync(string id, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Licenses/{Uri.EscapeDataString(id)}";
        Logger.LogDebug($"Delete license {CombineUri(resource)}");

        // This is the only call here with ignoreHttpErrors set to true. Error statuses do not
        // throw; the status is read from the response instead.
        var response = await
            (
                await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct)
            )
            .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct)
            .AsResponse();
        // Success is defined strictly as 204. For example, 200 OK or 404 both give false, so a
        // server that answers revocation with a body would be reported as a failure.
        return response.Status == HttpStatusCode.NoContent;
    }
    /// <summary>
    /// Posts the release model and returns the server's result. It logs at Information level, while
    /// the other calls log at Debug.
    /// </summary>
    async Task<ApplicationReleaseModelResult> IIdentityManagerClientProcessEndpoint.ApplicationReleaseAsync(ApplicationReleaseModel model, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Process/ApplicationRelease";


        Logger.LogInformation($"Application release {CombineUri(resource)}");

        IRequest request = (await AddAuthenticationAndHeaders(
            Client.PostAsync(resource, model), ct)).WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct);

        return await request
            .As<ApplicationReleaseModelResult>();

    }
    /// <summary>
    /// The path carries only the group id; the option type travels inside the model. accessLevel is
    /// a query argument.
    /// </summary>
    async Task<TOptionModel> IIdentityManagerClientRightsObjectGroupOptionsEndpoint.CreateAsync<TOptionModel, TOptionModelCreate>
        (string groupId, TOptionModelCreate model, DataAccessLevel accessLevel, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/RightObjectGroupOptions/{Uri.EscapeDataString(groupId)}";
        Logger.LogDebug($"Create option '{model.OptionsType}' data to {CombineUri(resource)}");

        // PostAsync is called without content and the body is attached by WithBody. This keeps the
        // body setup on the same chain as the query argument and options.
        return await
            (
                await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct)
            )
            .WithBody(model)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .As<TOptionModel>();
    }

    /// <summary>
    /// Both ids are escaped separately, so each stays its own path segment. TOptionModel decides
    /// what the response is deserialized into.
    /// </summary>
    async Task<TOptionModel> IIdentityManagerClientRightsObjectGroupOptionsEndpoint.GetByIdAsync<TOptionModel>(string groupId, string optionsId, DataAccessLevel accessLevel, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/RightObjectGroupOptions/{Uri.EscapeDataString(groupId)}/{Uri.EscapeDataString(optionsId)}";

        Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

        return await
            (
                await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)
            )
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .As<TOptionModel>();
    }

    Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.GetByIdAsync(string groupId, DataAccessLevel accessLevel, CancellationToken ct)
    {
        // The shortest overload. includeOptions defaults to false, then the next overload supplies
        // acceptNotFound as false.
        return RightsObjectGroups.GetByIdAsync(groupId, accessLevel, false, ct);
    }

    Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.GetByIdAsync(string groupId, DataAccessLevel accessLevel, bool includeOptions, CancellationToken ct)
    {
        return RightsObjectGroups.GetByIdAsync(groupId, accessLevel, includeOptions, false, ct);
    }

    /// <summary>
    /// Null and empty ids are both rejected with ArgumentNullException. This check runs before the
    /// cancellation check, so a bad id is reported even when the token is already cancelled.
    /// </summary>
    async Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.GetByIdAsync(string groupId, DataAccessLevel accessLevel, bool includeOptions, bool acceptNotFound, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(groupId))
        {
            throw new ArgumentNullException(nameof(groupId));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/RightObjectGroups/{Uri.EscapeDataString(groupId)}";

        Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

        // Unlike the license calls, group reads add the default retry policy. Both flags are sent
        // as query arguments.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithArgument(nameof(accessLevel), accessLevel)
            .WithArgument(nameof(includeOptions), includeOptions)
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct).AddDefaultRetryPolicy();
        // Sending and reading are delegated to GetSingleResultAsync, which receives acceptNotFound
        // unchanged.
        return await GetSingleResultAsync<RightObjectGroupModel>(request, acceptNotFound, ct);
    }

    /// <summary>
    /// Mirrors the id-based overload chain: includeOptions and then acceptNotFound default to
    /// false.
    /// </summary>
    Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.GetByCodeAsync(string code, DataAccessLevel accessLevel, CancellationToken ct)
    {
        return RightsObjectGroups.GetByCodeAsync(code, accessLevel, false, ct);
    }

    Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.GetByCodeAsync(string code, DataAccessLevel accessLevel, bool includeOptions, CancellationToken ct)
    {
        return RightsObjectGroups.GetByCodeAsync(code, accessLevel, includeOptions, false, ct);
    }

    async Task<RightObjectGroupModel> IIdentityManagerClientRightsObjectGroupsEndpoint.GetByCodeAsync(string code, DataAccessLevel accessLevel, bool includeOptions, bool acceptNotFound, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(code))
        {
            throw new ArgumentNullException(nameof(code));
        }

        ct.ThrowIfCancellationRequested();

        // The code is escaped into a ByCode segment, so the path cannot clash with a group id
        // lookup on the same base resource.
        var resource = $"{ApiVersionPrefix}/RightObjectGroups/ByCode/{Uri.EscapeDataString(code)}";

        Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithArgument(nameof(accessLevel), accessLevel)
            .WithArgument(nameof(includeOptions), includeOptions)
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct).AddDefaultRetryPolicy();
        return await GetSingleResultAsync<RightObjectGroupModel>(request, acceptNotFound, ct);
    }

    /// <summary>
    /// Returns summaries of all groups with no paging arguments. The retry policy is applied and
    /// errors throw, as in the single-group reads.
    /// </summary>
    async Task<CollectionResult<RightObjectGroupModelSummary>> IIdentityManagerClientRightsObjectGroupsEndpoint.GetAllAsync(DataAccessLevel accessLevel, bool includeOptions, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/RightObjectGroups";

        Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

        return await (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithArgument(nameof(accessLevel), accessLevel)
            .WithArgument(nameof(includeOptions), includeOptions)
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct)
            .AddDefaultRetryPolicy()
            .As<CollectionResult<RightObjectGroupModelSummary>>();
    }
}
