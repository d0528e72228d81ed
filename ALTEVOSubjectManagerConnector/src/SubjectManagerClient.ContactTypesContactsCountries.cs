/*
 * Wraps the subject manager HTTP API's contact type, organization contact and country endpoints as
 * async calls on the shared client. Methods that take an identifier reject a missing one first.
 * Every method then checks cancellation, builds a relative URI under a version prefix, logs the
 * combined address and passes the GET through AddAuthenticationAndHeaders before adding query
 * arguments, headers and the token. Single-item lookups hand the request to GetSingleResultAsync
 * with acceptNotFound, while list lookups deserialize directly into a CollectionResult with As.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Microsoft.Net.Http.Headers;
using Pathoschild.Http.Client;
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient
    : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
      ISubjectManagerClientContactEndpoint,
      ISubjectManagerClientContactGroupEndpoint,
      ISubjectManagerClientCurrencyEndpoint,
      ISubjectManagerClientCurrencyExchangeRateEndpoint,
      ISubjectManagerClientOrganizationRelationshipEndpoint,
      ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
      ISubjectManagerClient
{
    /// <summary>
    /// Fetches one contact type from the version 2 route, sending accessLevel as a query argument
    /// and letting GetSingleResultAsync decide how a not-found reply is handled.
    /// </summary>
    public async Task<ContactTypeModel> GetContactTypeAsync(string id,
                                                            DataAccessLevel accessLevel,
                                                            bool acceptNotFound = false,
                                                            CancellationToken ct = default)
    {
        // An empty string is rejected the same way as null, so both surface as
        // ArgumentNullException.
        if (string.IsNullOrEmpty(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        // Checked before any request is built, so a cancelled token fails without reaching
        // AddAuthenticationAndHeaders or the network.
        ct.ThrowIfCancellationRequested();

        // Escaping keeps an id containing characters such as '/' or '?' inside one path segment
        // instead of changing the route.
        var requestUri = $"{ApiVersion2Prefix}/ContactTypes/{Uri.EscapeDataString(id)}";

        Logger.LogInformation($"Retrieving Contact group from {CombineUri(requestUri)}");

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false);
        // acceptNotFound is applied both to the request options and to GetSingleResultAsync, so
        // the request and the result reader follow the same not-found setting.
        request = request
                  .WithArgument(nameof(accessLevel), accessLevel)
                  .WithOptions(acceptNotFound: acceptNotFound)
                  .WithCancellationToken(ct);

        var result = await GetSingleResultAsync<ContactTypeModel>(request, acceptNotFound, ct).ConfigureAwait(false);
        // The null-forgiving operator only silences the compiler and does no check, so a caller
        // that passes acceptNotFound may still need to handle null.
        return result!;
    }
    
    /// <summary>
    /// Reads the version 2 list of contact types into ContactTypeListModel2; GetContactTypesAsync
    /// below is the same call against ApiVersionPrefix with the older model.
    /// </summary>
    public async Task<CollectionResult<ContactTypeListModel2>> GetContactTypes2Async(DataAccessLevel accessLevel,
                                                                     CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var requestUri =  $"{ApiVersion2Prefix}/ContactTypes";

        Logger.LogInformation($"Retrieving Contact types from {CombineUri(requestUri)}");

        var request =
            await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false);
        request = request.WithArgument(nameof(accessLevel), accessLevel)
                         .WithCancellationToken(ct);

        // The response goes straight to As rather than through GetSingleResultAsync, so no
        // not-found option applies to list calls.
        var result = await request.As<CollectionResult<ContactTypeListModel2>>().ConfigureAwait(false);

        return result;
    }

    public async Task<CollectionResult<ContactTypeListModel>> GetContactTypesAsync(DataAccessLevel accessLevel, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var requestUri =  $"{ApiVersionPrefix}/ContactTypes";

        Logger.LogInformation($"Retrieving Contact types from {CombineUri(requestUri)}");

        var request =
            await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false);
        request = request.WithArgument(nameof(accessLevel), accessLevel)
                         .WithCancellationToken(ct);

        var result = await request.As<CollectionResult<ContactTypeListModel>>().ConfigureAwait(false);

        return result;
    }

    /// <summary>
    /// Lists the contacts of one organization from the version 1 route, filtered by application
    /// code and access level and optionally paged.
    /// </summary>
    public async Task<CollectionResult<ContactModel2>> GetContactsByOrganizationIdAsync(string organizationId,
                                                                      string applicationCode,
                                                                      PagingFilter pagingFilter,
                                                                      DataAccessLevel accessLevel,
                                                                      CancellationToken ct = default)
    {
        // Stricter than the other lookups: an id of only spaces is rejected here too.
        if (string.IsNullOrWhiteSpace(organizationId)) throw new ArgumentNullException(nameof(organizationId));

        ct.ThrowIfCancellationRequested();

        var requestUri = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(organizationId)}/organization";
        
        Logger.LogInformation($"Retrieving contact list from {CombineUri(requestUri)}");

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false);
        request = request.WithArgument(nameof(applicationCode), applicationCode)
                         .WithArgument(nameof(accessLevel), accessLevel)
                         .WithCancellationToken(ct);

        // With no filter, Offset and Limit are left out and the server's own paging applies; with
        // Offset 20 and Limit 10 the query gains Offset=20 and Limit=10, names taken via nameof.
        if (pagingFilter is not null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }
        
        var result = await request.As<CollectionResult<ContactModel2>>().ConfigureAwait(false);

        return result;
    }

    /// <summary>
    /// Lists countries. sortByPosition is always sent, while paging and language are added only
    /// when supplied.
    /// </summary>
    public async Task<CollectionResult<CountryListModel>> GetCountriesAsync(PagingFilter pagingFilter,
                                                                            bool sortByPosition,
                                                                            string languageCode,
                                                                            CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var requestUri = $"{ApiVersionPrefix}/Countries";

        Logger.LogInformation($"Retrieving countries from {CombineUri(requestUri)}");

        // Like the other endpoints, this request is passed through AddAuthenticationAndHeaders.
        IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false)).WithArgument(nameof(sortByPosition), sortByPosition)
                                 .WithCancellationToken(ct);

        if (pagingFilter is not null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        // The language travels as an Accept-Language header, not a query argument; for example
        // "de" adds Accept-Language: de, and null or empty adds nothing.
        if (!string.IsNullOrEmpty(languageCode))
        {
            request = request.WithHeader(HeaderNames.AcceptLanguage, languageCode);
        }
        
        var result = await request.As<CollectionResult<CountryListModel>>().ConfigureAwait(false);

        return result;
    }

    /// <summary>
    /// Looks up one country by code; for code "US" the path ends in Countries/byCode/US, and the
    /// language header follows the same rule as GetCountriesAsync.
    /// </summary>
    public async Task<CountryModel> GetCountryByCodeAsync(string code,
                                                          string languageCode,
                                                          bool acceptNotFound,
                                                          CancellationToken ct = default)
    {
        // Null or empty code is rejected; unlike GetContactTypeAsync, acceptNotFound has no
        // default here, so every caller must choose it.
        if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));
        
        ct.ThrowIfCancellationRequested();

        var requestUri = $"{ApiVersionPrefix}/Countries/byCode/{Uri.EscapeDataString(code)}";

        Logger.LogInformation($"Retrieving country from {CombineUri(requestUri)}");

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(requestUri), ct).ConfigureAwait(false);
        request = request.WithCancellationToken(ct);

        if (!string.IsNullOrEmpty(languageCode))
        {
            request = request.WithHeader(HeaderNames.AcceptLanguage, languageCode);
        }

        var result = await GetSingleResultAsync<CountryModel>(request, acceptNotFound, ct).ConfigureAwait(false);
        return result;
    }
}
