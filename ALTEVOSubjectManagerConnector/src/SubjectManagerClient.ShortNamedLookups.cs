/*
 * Read-only lookups against the subject manager API for countries, address types, contacts and
 * contact groups, inside the client class that also declares the endpoint interfaces it serves.
 * Each method follows one sequence: stop early if cancellation was requested, build a URL under
 * ApiVersionPrefix, log the full address through CombineUri, await AddAuthenticationAndHeaders on
 * a GET from the shared Client, then chain query arguments and the cancellation token. The list
 * methods deserialize a CollectionResult directly, while the single-item lookups pass the request
 * and acceptNotFound to GetSingleResultAsync.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Exceptions;
using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Paging.Contracts.Sorting;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using Microsoft.Net.Http.Headers;
using ALTEVO.Core.Domain.Contracts.Enums;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Extensions;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
    ISubjectManagerClientContactEndpoint,
    ISubjectManagerClientContactGroupEndpoint,
    ISubjectManagerClientCurrencyEndpoint,
    ISubjectManagerClientCurrencyExchangeRateEndpoint,
    ISubjectManagerClientOrganizationRelationshipEndpoint,
    ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
    ISubjectManagerClient
{
    #region ISubjectManagerClientCountryEndpoint
    /// <summary>
    /// Countries are fetched through AddAuthenticationAndHeaders, like every other endpoint here.
    /// </summary>
    public async Task<CollectionResult<CountryModel>> List(
        PagingFilter pagingFilter = null,
        bool sortByPosition = false,
        CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();
        var url = $"{ApiVersionPrefix}/Countries/export";
        Logger.LogInformation($"Retrieving countries from {CombineUri(url)}");
        // AddAuthenticationAndHeaders must be awaited first because its result is the request
        // builder that the query arguments are chained onto.
        var request = (await AddAuthenticationAndHeaders(Client
            .GetAsync(url), ct))
            .WithArgument("sortByPosition", sortByPosition)
            .WithCancellationToken(ct);
        // Offset and Limit are sent only when a filter is given; with a null filter the query
        // carries just sortByPosition and no paging arguments.
        if (pagingFilter != null)
        {
            request = request.WithArgument("Offset", pagingFilter.Offset);
            request = request.WithArgument("Limit", pagingFilter.Limit);
        }
        // As deserializes the response body straight into CollectionResult<CountryModel>; there is
        // no acceptNotFound handling here, unlike the single-item lookups.
        var result = await request.As<CollectionResult<CountryModel>>();
        return result;
    }
    #endregion

    #region ISubjectManagerClientAddressTypeEndpoint
    public async Task<CollectionResult<AddressTypeListModel>> ListAddressTypes(DataAccessLevel accessLevel, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();
        var url = $"{ApiVersionPrefix}/AddressTypes";
        Logger.LogInformation($"Retrieving Address types from {CombineUri(url)}");
        // ListAddressTypes has no default for accessLevel, so callers must always supply it, and
        // it is always sent as a query argument; only ct is optional.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<CollectionResult<AddressTypeListModel>>();
        return result;
    }
    #endregion

    #region ISubjectManagerClientContactEndpoint

    public async Task<ContactModel2> GraphById(string id, DataAccessLevel accessLevel, bool acceptNotFound, CancellationToken ct)
    {
        // A null, empty or whitespace-only id is rejected before any request is built, and every
        // such case is reported as ArgumentNullException.
        if (string.IsNullOrWhiteSpace(id))
            throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();
        var url = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Retrieving contact from {CombineUri(url)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
        // acceptNotFound is passed through unchanged, so how a missing contact is reported is
        // decided by GetSingleResultAsync.
        return await GetSingleResultAsync<ContactModel2>(request, acceptNotFound, ct);
    }

    #endregion

    #region ISubjectManagerClientContactGroupEndpoint
    public async Task<ContactGroupModel> GetByCode(string code, DataAccessLevel accessLevel, bool acceptNotFound, CancellationToken ct = default)
    {
        // code is not checked before use: a null code makes Uri.EscapeDataString throw
        // ArgumentNullException while the URL is built, and an empty code yields the path
        // ContactGroups//byCode.
        ct.ThrowIfCancellationRequested();
        var url = $"{ApiVersionPrefix}/ContactGroups/{Uri.EscapeDataString(code)}/byCode";
        Logger.LogInformation($"Retrieving Contact group from {CombineUri(url)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
        return await GetSingleResultAsync<ContactGroupModel>(request, acceptNotFound, ct);
    }

    public async Task<ContactGroupModel> GetById(string id, DataAccessLevel accessLevel, bool acceptNotFound, CancellationToken ct = default)
    {
        // IsNullOrEmpty lets a whitespace id through, so an id of a single space is escaped to %20
        // and sent. GraphById, by contrast, rejects blank ids.
        if (string.IsNullOrEmpty(id))
            throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();
        var url = $"{ApiVersionPrefix}/ContactGroups/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Retrieving Contact group from {CombineUri(url)}");

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
        return await GetSingleResultAsync<ContactGroupModel>(request, acceptNotFound, ct);
    }

    /// <summary>
    /// The access level defaults to DataAccessLevel.Organization when omitted, and accessLevel is
    /// always in the query. Offset and Limit are added only when a filter is given.
    /// </summary>
    public async Task<CollectionResult<ContactGroupListModel>> List(PagingFilter pagingFilter = null, DataAccessLevel accessLevel = DataAccessLevel.Organization, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();
        var url = $"{ApiVersionPrefix}/ContactGroups";
        Logger.LogInformation($"Retrieving Contact groups from {CombineUri(url)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct)).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
        if (pagingFilter != null)
        {
            request = request.WithArgument("Offset", pagingFilter.Offset);
            request = request.WithArgument("Limit", pagingFilter.Limit);
        }

        var result = await request.As<CollectionResult<ContactGroupListModel>>();
        return result;
    }
    #endregion
}
