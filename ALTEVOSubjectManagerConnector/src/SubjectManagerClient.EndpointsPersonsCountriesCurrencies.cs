/*
 * Sends authenticated HTTP calls to a subject-management API for updating and deleting persons,
 * reading countries, and creating, deleting and listing currencies. Each method validates its
 * arguments, throws if cancellation was already requested, builds a path under ApiVersionPrefix
 * with escaped ids, logs the combined URI, and then passes the Pathoschild request through
 * AddAuthenticationAndHeaders before adding a body, query arguments and, for country reads, an
 * Accept-Language header. Country lookups go through overloads that supply acceptNotFound=false
 * and the runtime language code, and end in the two methods that call GetSingleResultAsync.
 * Deletes read the raw response so that a 404 becomes false instead of an exception.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;

namespace ALTEVO.SubjectManager.Connector;

public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>, ISubjectManagerClientContactEndpoint, ISubjectManagerClientContactGroupEndpoint, ISubjectManagerClientCurrencyEndpoint, ISubjectManagerClientCurrencyExchangeRateEndpoint, ISubjectManagerClientOrganizationRelationshipEndpoint, ISubjectManagerClientOrganizationRelationshipTypeEndpoint, ISubjectManagerClient
{
    /// <summary>
    /// Each of the six endpoint properties returns this instance under a narrower interface.
    /// Callers can group calls by area while sharing one client, its options and its logger.
    /// </summary>
    public ISubjectManagerClientOrganizationRelationshipTypeEndpoint OrganizationRelationshipTypes => this;

    public ISubjectManagerClientOrganizationRelationshipEndpoint OrganizationRelationships => this;

    public ISubjectManagerClientCurrencyEndpoint Currencies => this;

    public ISubjectManagerClientCurrencyExchangeRateEndpoint CurrencyExchangeRates => this;

    public ISubjectManagerClientContactEndpoint Contacts => this;

    public ISubjectManagerClientContactGroupEndpoint ContactGroups => this;

    /// <summary>
    /// Sends a PUT with the model as the JSON body, and with includeDefaultImages and accessLevel
    /// as query arguments, then deserializes the reply as PersonModel. HTTP errors are not ignored
    /// here, so a failing status is handled by the client's default error behaviour inside
    /// As&lt;&gt; instead of being returned.
    /// </summary>
    public async Task<PersonModel> UpdatePersonAsync(string personId, PersonModelUpdate model,
        bool includeDefaultImages = false, DataAccessLevel accessLevel = default,
        CancellationToken ct = default)
    {
        // An empty id is rejected with ArgumentNullException as well, not with ArgumentException.
        if (string.IsNullOrEmpty(personId))
        {
            throw new ArgumentNullException(nameof(personId));
        }

        if (model == null)
        {
            throw new ArgumentNullException(nameof(model));
        }

        // Checking before the awaited header and token step avoids authentication work for a call
        // that is already cancelled.
        ct.ThrowIfCancellationRequested();

        // Escaping keeps the id a single path segment, so an id such as "a/b" is sent as "a%2Fb".
        var resource = $"{ApiVersionPrefix}/Persons/{Uri.EscapeDataString(personId)}";
        Logger.LogInformation($"Update person on {CombineUri(resource)}");

        // AddAuthenticationAndHeaders is asynchronous, so it is awaited first and the remaining
        // options are chained onto the request it returns.
        IRequest request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
            .WithBody(model)
            .WithArgument(nameof(includeDefaultImages), includeDefaultImages)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<PersonModel>();
        return result;
    }
    
    /// <summary>
    /// Returns true when the server confirms the delete, false when it answers 404, and throws for
    /// any other non-success status.
    /// </summary>
    public async Task<bool> DeletePersonByIdAsync(string personId,
        DataAccessLevel accessLevel = default,
        CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(personId))
        {
            throw new ArgumentNullException(nameof(personId));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Persons/{Uri.EscapeDataString(personId)}";
        Logger.LogInformation($"Deleting person on {CombineUri(resource)}");

        // ignoreHttpErrors makes an error status come back as a normal response, so the status can
        // be inspected below instead of being thrown by the client.
        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
            .WithOptions(ignoreHttpErrors: true)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.AsMessage();
        // The 404 check has to come before EnsureSuccessStatusCode. Otherwise a missing person
        // would throw instead of returning false.
        if (result.StatusCode == System.Net.HttpStatusCode.NotFound)
        {
            return false;
        }

        // Any remaining non-2xx status, for example 403 or 500, throws HttpRequestException here.
        result.EnsureSuccessStatusCode();
        return true;
    }

    /// <summary>
    /// Shorthand overload that fixes acceptNotFound to false and forwards to the overload that
    /// fills in the language.
    /// </summary>
    public Task<CountryModel?> GetCountryByIdAsync(string id, CancellationToken ct = default)
    {
        return GetCountryByIdAsync(id, false, ct);
    }

    public async Task<CountryModel?> GetCountryByIdAsync(string id, bool acceptNotFound = false,
        CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        ct.ThrowIfCancellationRequested();
        // Fills in the caller's language from RuntimeContext.Localization, so the server can
        // localize the returned country.
        return await GetCountryByIdAsync(id, RuntimeContext.Localization.LanguageCode, acceptNotFound, ct);
    }

    public Task<CountryModel?> GetCountryByIdAsync(string id, string languageCode, CancellationToken ct = default)
    {
        return GetCountryByIdAsync(id, languageCode, false, ct);
    }

    /// <summary>
    /// This is the final country-by-id step: a GET on Countries/{id}, optionally localized,
    /// resolved through GetSingleResultAsync.
    /// </summary>
    public async Task<CountryModel?> GetCountryByIdAsync(string id, string languageCode, bool acceptNotFound = false,
        CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Countries/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Retrieving country from {CombineUri(resource)}");

        IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithCancellationToken(ct);

        // The header is added only for a non-empty code. A null or empty language leaves the
        // choice of language to the server.
        if (!string.IsNullOrEmpty(languageCode))
        {
            request = request.WithHeader(Microsoft.Net.Http.Headers.HeaderNames.AcceptLanguage, languageCode);
        }

        // acceptNotFound is passed on unchanged; GetSingleResultAsync decides how a missing
        // country is reported, which is why the result is nullable.
        var result = await GetSingleResultAsync<CountryModel>(request, acceptNotFound, ct);
        return result;
    }

    public Task<CountryModel?> GetCountryByCodeAsync(string code, CancellationToken ct = default)
    {
        return GetCountryByCodeAsync(code, false, ct);
    }

    /// <summary>
    /// Mirrors the by-id chain, but looks the country up by its code instead of its id.
    /// </summary>
    public async Task<CountryModel?> GetCountryByCodeAsync(string code, bool acceptNotFound = false,
        CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(code))
        {
            throw new ArgumentNullException(nameof(code));
        }

        ct.ThrowIfCancellationRequested();

        return await GetCountryByCodeAsync(code, RuntimeContext.Localization.LanguageCode, acceptNotFound, ct);
    }

    public Task<CountryModel?> GetCountryByCodeAsync(string code, string languageCode,
        CancellationToken ct = default)
    {
        return GetCountryByCodeAsync(code, languageCode, false, ct);
    }

    public async Task<CountryModel?> GetCountryByCodeAsync(string code, string languageCode,
        bool acceptNotFound = false, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(code))
        {
            throw new ArgumentNullException(nameof(code));
        }

        ct.ThrowIfCancellationRequested();

        // Codes use the separate byCode route, so a code and an id with the same text reach
        // different endpoints.
        var resource = $"{ApiVersionPrefix}/Countries/byCode/{Uri.EscapeDataString(code)}";
        Logger.LogInformation($"Retrieving country from {CombineUri(resource)}");

        IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithCancellationToken(ct);

        if (!string.IsNullOrEmpty(languageCode))
        {
            request = request.WithHeader(Microsoft.Net.Http.Headers.HeaderNames.AcceptLanguage, languageCode);
        }

        var result = await GetSingleResultAsync<CountryModel>(request, acceptNotFound, ct);
        return result;
    }

    /// <summary>
    /// Takes no identifier, so there is nothing to validate. It only adds the runtime language code
    /// before forwarding.
    /// </summary>
    public async Task<CollectionResult<CountryListModel?>> GetCountriesAsync(PagingFilter? pagingFilter,
        bool sortByPosition, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        return await GetCountriesAsync(pagingFilter, sortByPosition, RuntimeContext.Localization.LanguageCode, ct);
    }

    public async Task<CollectionResult<CountryListModel?>> GetCountriesAsync(PagingFilter? pagingFilter,
        bool sortByPosition, string languageCode, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Countries";
        Logger.LogInformation($"Retrieving countries from {CombineUri(resource)}");

        // sortByPosition is always sent, including when it is false, so the server never has to
        // fall back to a default ordering.
        IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument(nameof(sortByPosition), sortByPosition)
            .WithCancellationToken(ct);

        // A null filter sends neither Offset nor Limit, and the server's own paging defaults
        // apply. nameof produces the argument names "Offset" and "Limit".
        if (pagingFilter != null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        if (!string.IsNullOrEmpty(languageCode))
        {
            request = request.WithHeader(Microsoft.Net.Http.Headers.HeaderNames.AcceptLanguage, languageCode);
        }

        // The list returns the lighter CountryListModel items wrapped in a CollectionResult.
        var result = await request.As<CollectionResult<CountryListModel?>>();
        return result;
    }

    /// <summary>
    /// Unlike GetCountriesAsync, the export route returns full CountryModel items and never sets
    /// Accept-Language, so its language is left to the server.
    /// </summary>
    public async Task<CollectionResult<CountryModel?>> ExportCountriesAsync(PagingFilter? pagingFilter,
        bool sortByPosition, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Countries/export";
        Logger.LogInformation($"Retrieving countries from {CombineUri(resource)}");

        IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument(nameof(sortByPosition), sortByPosition)
            .WithCancellationToken(ct);

        if (pagingFilter != null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        var result = await request.As<CollectionResult<CountryModel?>>();
        return result;
    }


    /// <summary>
    /// POSTs the new currency as the body, with accessLevel as a query argument, and returns the
    /// server's created CurrencyModel.
    /// </summary>
    public async Task<CurrencyModel> CreateCurrencyAsync(CurrencyModelCreate model,
        DataAccessLevel accessLevel = default, CancellationToken ct = default)
    {
        if (model == null)
        {
            throw new ArgumentNullException(nameof(model));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Currencies";
        Logger.LogInformation($"Create Currency on {CombineUri(resource)}");

        IRequest request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
            .WithBody(model)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<CurrencyModel>();
        return result;
    }

    /// <summary>
    /// Follows the same 404-to-false pattern as DeletePersonByIdAsync, this time for
    /// Currencies/{id}.
    /// </summary>
    public async Task<bool> DeleteCurrencyByIdAsync(string id, DataAccessLevel accessLevel = default,
        CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Currencies/{Uri.EscapeDataString(id)}";
        Logger.LogInformation($"Deleting Currency on {CombineUri(resource)}");

        // Without ignoreHttpErrors, a 404 would throw before the status check below could turn it
        // into false.
        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
            .WithOptions(ignoreHttpErrors: true)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.AsMessage();
        if (result.StatusCode == System.Net.HttpStatusCode.NotFound)
        {
            return false;
        }

        result.EnsureSuccessStatusCode();
        return true;
    }

    /// <summary>
    /// accessLevel is always sent, even when it is the default value, while paging arguments are
    /// sent only when a filter is given.
    /// </summary>
    public async Task<CollectionResult<CurrencyModel?>> GetCurrenciesAsync(PagingFilter? pagingFilter,
        DataAccessLevel accessLevel = default, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Currencies";
        Logger.LogInformation($"Retrieving Currencies from {CombineUri(resource)}");

        IRequest request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        if (pagingFilter != null)
        {
            request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
            request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
        }

        // There is no language header or acceptNotFound handling here. An error status surfaces
        // through the client's default handling in As<>.
        var result = await request.As<CollectionResult<CurrencyModel?>>();
        return result;
    }
}
