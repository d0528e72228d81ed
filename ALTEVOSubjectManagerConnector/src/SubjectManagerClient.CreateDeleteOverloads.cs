/*
 * Sends create, delete and paged country read requests for legal forms, organizations, persons,
 * contacts and countries to the subject manager HTTP API, as part of SubjectManagerClient. Each
 * method checks its arguments and the cancellation token, builds a path under ApiVersionPrefix,
 * and logs the full address through CombineUri. It then passes the fluent request through
 * AddAuthenticationAndHeaders before adding query arguments, body and token. Create and page calls
 * read a typed model, so an error status throws on read, while delete calls map 404 to false and
 * throw on any other failure.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Endpoints;
using ALTEVO.SubjectManager.Connector.Endpoints.Contacts;
using ALTEVO.SubjectManager.Connector.Endpoints.Countries;
using ALTEVO.SubjectManager.Connector.Endpoints.Currencies;
using ALTEVO.SubjectManager.Connector.Endpoints.CurrencyExchangeRates;
using ALTEVO.SubjectManager.Connector.Endpoints.LegalForms;
using ALTEVO.SubjectManager.Connector.Endpoints.OrganizationRelationships;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Connector.Request;
using ALTEVO.SubjectManager.Connector.Request.ContactGroups;
using ALTEVO.SubjectManager.Connector.Request.LegalForms;
using ALTEVO.SubjectManager.Contracts.Constants;
using ALTEVO.SubjectManager.Contracts.Model;
using ALTEVO.SubjectManager.Contracts.Model.ContactGroup;
using Pathoschild.Http.Client;
using System.Net;

namespace ALTEVO.SubjectManager.Connector;

/// <summary>
/// The <see cref="SubjectManagerClient"/> is a client for manage SubjectManagers service.
/// </summary>
public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>, ISubjectManagerClientContactEndpoint, ISubjectManagerClientContactGroupEndpoint, ISubjectManagerClientCurrencyEndpoint, ISubjectManagerClientCurrencyExchangeRateEndpoint, 
    ISubjectManagerClientOrganizationRelationshipEndpoint, ISubjectManagerClientOrganizationRelationshipTypeEndpoint, ISubjectManagerClient
{
    #region Contact
    /// <seealso cref="ISubjectManagerClientLegalFormEndpoint.CreateAsync(LegalFormModelCreate, DataAccessLevel, CancellationToken)"/>
    public async Task<LegalFormModel> CreateAsync(LegalFormModelCreate model, DataAccessLevel accessLevel = DataAccessLevel.OnlyNotOpen, CancellationToken ct = default)
    {
        // Checking the token first means a cancelled call throws OperationCanceledException before
        // anything is logged or sent.
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/LegalForms";
        Logger.LogInformation("Create legal forms on {uri}", CombineUri(uri));

        // The request from PostAsync is awaited through AddAuthenticationAndHeaders first, and
        // only the returned request gets accessLevel as a query argument, the model as the body,
        // and the token, which lets the send itself be cancelled.
        var request = await AddAuthenticationAndHeaders(Client
                .PostAsync(uri), ct)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithBody(model)
            .WithCancellationToken(ct);

        // As<T> sends the request and deserializes the body; because ignoreHttpErrors is not set
        // here, a non-success status throws at this point instead of yielding a result.
        var result = await request.As<LegalFormModel>();

        return result;
    }

    #endregion

    #region Organization
    /// <exception cref="ArgumentNullException"></exception>
    /// <seealso cref="ISubjectManagerClientOrganizationEndpoint.CreateAsync(OrganizationModelCreate, string?, ImageSetType, bool, DataAccessLevel, CancellationToken)"/>
    public async Task<OrganizationModel> CreateAsync(OrganizationModelCreate model, string? applicationCode = default,
    ImageSetType imageSetType = ImageSetType.Contact, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.OnlyNotOpen, CancellationToken ct = default)
    {
        // The model is checked before the token, so a null model throws ArgumentNullException even
        // when the call is already cancelled.
        if (model is null)
            throw new ArgumentNullException(nameof(model));

        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Organizations";
        Logger.LogInformation("Create organization on {uri}", CombineUri(uri));

        // The model goes in the body while applicationCode, includeDefaultImages and accessLevel
        // travel as query arguments on the same POST.
        var request = await AddAuthenticationAndHeaders(Client
                .PostAsync(uri), ct)
            .WithBody(model)
            .WithArgument(nameof(applicationCode), applicationCode)
            .WithArgument(nameof(includeDefaultImages), includeDefaultImages)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        // A non-success status throws here when the response is read, as in the legal form create.
        var result = await request.As<OrganizationModel>();

        return result;
    }

    #endregion

    #region Person
    /// <exception cref="ArgumentNullException"></exception>
    /// <seealso cref="ISubjectManagerClientPersonEndpoint.CreateAsync(PersonModelCreate, string?, ImageSetType, bool, DataAccessLevel, CancellationToken)"/>
    public async Task<PersonModel> CreateAsync(PersonModelCreate model, string? applicationCode = default,
    ImageSetType imageSetType = ImageSetType.Contact, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.OnlyNotOpen, CancellationToken ct = default)
    {
        if (model is null)
            throw new ArgumentNullException(nameof(model));

        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Persons";
        Logger.LogInformation("Create person on {uri}", CombineUri(uri));

        // Same request shape as the organization create, aimed at the Persons route, so both sides
        // of the server contract stay parallel.
        var request = await AddAuthenticationAndHeaders(Client
                .PostAsync(uri), ct)
            .WithBody(model)
            .WithArgument(nameof(applicationCode), applicationCode)
            .WithArgument(nameof(includeDefaultImages), includeDefaultImages)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.As<PersonModel>();

        return result;
    }
    #endregion

    #region Contact
    /// <exception cref="ArgumentNullException"></exception>
    /// <seealso cref="ISubjectManagerClientContactEndpoint.DeleteAsync(string, string, DataAccessLevel, CancellationToken)"/>
    public async Task<bool> DeleteAsync(string organizationId, string id, DataAccessLevel accessLevel = DataAccessLevel.OnlyNotOpen, CancellationToken ct = default)
    {
        // IsNullOrWhiteSpace means an id of "   " is rejected with ArgumentNullException even
        // though it is not null.
        if (string.IsNullOrWhiteSpace(organizationId))
        {
            throw new ArgumentNullException(nameof(organizationId));
        }

        if (string.IsNullOrWhiteSpace(id))
        {
            throw new ArgumentNullException(nameof(id));
        }

        ct.ThrowIfCancellationRequested();

        // Both ids are escaped, so an id such as "a/b" becomes "a%2Fb" and stays one path segment;
        // the organization id comes before the literal "organization" segment and the contact id
        // after it.
        var uri = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(organizationId)}/organization/{Uri.EscapeDataString(id)}";
        Logger.LogInformation("Deleting contact on {uri}", CombineUri(uri));

        // ignoreHttpErrors is true so AsMessage returns the response for every status code, which
        // lets the code below treat 404 differently from other errors.
        var request = await AddAuthenticationAndHeaders(Client
            .DeleteAsync(uri), ct)
            .WithOptions(ignoreHttpErrors: true)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.AsMessage();

        // A 404 is reported as false, meaning nothing was found to delete, rather than as an
        // exception.
        if (result.StatusCode == HttpStatusCode.NotFound)
            return false;

        // Any other non-success status, for example 403 or 500, throws HttpRequestException here;
        // only a success status reaches the true return.
        result.EnsureSuccessStatusCode();
        return true;
    }
    #endregion
    #region Country
    /// <seealso cref="ISubjectManagerClientPersonEndpoint.GetCountriesPageAsync(PagingFilter, bool, CancellationToken)"/>
    public async Task<CollectionResult<CountryModel>> GetCountriesPageAsync(PagingFilter pagingFilter, bool sortByPosition = false, CancellationToken ct = default)
    {
        // Paging needs no argument check here; the filter is expanded into query arguments as it
        // stands.
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Countries/pages";
        Logger.LogDebug("Get countries on {uri}", CombineUri(uri));
        // The paging filter and sort flag are sent as query arguments. A non-success status
        // throws when the result is read.
        var request = await AddAuthenticationAndHeaders(Client.GetRequest(uri), ct)
            .WithArguments(pagingFilter)
            .WithArgument(nameof(sortByPosition), sortByPosition)
            .WithCancellationToken(ct);

        var result = await request.As<CollectionResult<CountryModel>>();
        return result;
    }
    #endregion

    #region Person
    /// <exception cref="ArgumentNullException"></exception>
    /// <seealso cref="ISubjectManagerClientPersonEndpoint.DeleteAsync(string, DataAccessLevel, CancellationToken)"/>
    async Task<bool> ISubjectManagerClientPersonEndpoint.DeleteAsync(string personId, DataAccessLevel accessLevel, CancellationToken ct)
    {
        // This is an explicit interface implementation because the organization delete has the
        // same parameter list, so it is reachable only through an
        // ISubjectManagerClientPersonEndpoint reference. IsNullOrEmpty lets a whitespace-only id
        // through, which escapes to "%20".
        if (string.IsNullOrEmpty(personId))
            throw new ArgumentNullException(nameof(personId));
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Persons/{Uri.EscapeDataString(personId)}";
        Logger.LogInformation("Deleting person on {uri}", CombineUri(uri));

        // Errors are not thrown by the HTTP layer here, so the status check below decides the
        // outcome.
        var request = await AddAuthenticationAndHeaders(Client
                .DeleteAsync(uri), ct)
            .WithOptions(ignoreHttpErrors: true)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.AsMessage();

        // 404 yields false; every other error status throws on the next line, and success yields
        // true.
        if (result.StatusCode == HttpStatusCode.NotFound)
            return false;

        result.EnsureSuccessStatusCode();
        return true;
    }

    #endregion

    #region Organization
    /// <exception cref="ArgumentNullException"></exception>
    /// <seealso cref="ISubjectManagerClientOrganizationEndpoint.DeleteAsync(string, DataAccessLevel, CancellationToken)"/>
    async Task<bool> ISubjectManagerClientOrganizationEndpoint.DeleteAsync(string organizationId, DataAccessLevel accessLevel, CancellationToken ct)
    {
        // Explicitly implemented for the same reason as the person delete; only null or empty ids
        // are rejected.
        if (string.IsNullOrEmpty(organizationId))
            throw new ArgumentNullException(nameof(organizationId));
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";
        Logger.LogInformation("Deleting organization on {uri}", CombineUri(uri));

        // ignoreHttpErrors lets the 404 case reach the status check instead of throwing inside the
        // HTTP layer.
        var request = await AddAuthenticationAndHeaders(Client
                .DeleteAsync(uri), ct)
            .WithOptions(ignoreHttpErrors: true)
            .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);

        var result = await request.AsMessage();

        // As with the other deletes, a missing organization returns false, any other failure
        // throws from EnsureSuccessStatusCode, and success returns true.
        if (result.StatusCode == HttpStatusCode.NotFound)
            return false;

        result.EnsureSuccessStatusCode();
        return true;
    }
    #endregion

}
