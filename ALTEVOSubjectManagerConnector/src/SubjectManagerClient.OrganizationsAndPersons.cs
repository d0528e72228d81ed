/*
 * Implements the organization and person operations of SubjectManagerClient over HTTP. Most
 * methods follow the same path: validate the inputs, check the cancellation token, build a path
 * under ApiVersionPrefix with escaped segments, log it, get a request from
 * AddAuthenticationAndHeaders, and attach query arguments such as includeDefaultImages and
 * accessLevel. The request is then read as a model, or passed to GetSingleResultAsync together
 * with the acceptNotFound flag. Many overloads only fill in defaults, such as an empty
 * applicationCode or acceptNotFound set to false, and forward to a full form. Delete reads the raw
 * response so that a 404 becomes a false result.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Filters;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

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
    /// <summary>
    /// Full form of the lookup by identifier; the shorter overloads below end here. Because the
    /// method is async, the argument exceptions reach the caller through the returned task, not at
    /// the call.
    /// </summary>
    public async Task<OrganizationModel> GetOrganizationByIdAsync(string organizationId, string applicationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, bool acceptNotFound = false, CancellationToken ct = default)
    {
        // An empty identifier is rejected just like null, with ArgumentNullException, so no
        // request is ever sent with an empty path segment.
        if (string.IsNullOrEmpty(organizationId))
            throw new ArgumentNullException(nameof(organizationId));

        ct.ThrowIfCancellationRequested();

        // Escaping keeps an identifier that contains '/' or '?' inside one path segment. For
        // example, "a/b" becomes "a%2Fb".
        var resource = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";

        // The logged address is built from the path alone, before the query arguments are
        // attached, so the log line never shows applicationCode or accessLevel.
        Logger.LogInformation($"Retrieving organization from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("includeDefaultImages", includeDefaultImages)
            .WithArgument("accessLevel", accessLevel)
            .WithArgument("applicationCode", applicationCode)
            .WithCancellationToken(ct);

        // The acceptNotFound flag decides how GetSingleResultAsync treats a missing organization.
        // This request does not set ignoreHttpErrors itself.
        var result = await GetSingleResultAsync<OrganizationModel>(request, acceptNotFound, ct);

        return result;
    }

    public Task<OrganizationModel> GetOrganizationByIdAsync(string organizationId, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        // The positional false binds to acceptNotFound on the next overload, which then adds an
        // empty applicationCode. The call path runs from here to the full form above.
        return GetOrganizationByIdAsync(organizationId, includeDefaultImages, accessLevel, false, ct);
    }

    public async Task<OrganizationModel> GetOrganizationByIdAsync(string organizationId, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, bool acceptNotFound = false, CancellationToken ct = default)
    {
        // Supplies string.Empty as applicationCode, so the query still carries the argument with
        // no value.
        return await GetOrganizationByIdAsync(organizationId, string.Empty, includeDefaultImages, accessLevel, acceptNotFound, ct);
    }

    /// <summary>
    /// Full form of the lookup by national identification. Both number and countryCode must be
    /// non-empty before any request is built.
    /// </summary>
    public async Task<OrganizationModel> GetOrganizationByIdentificationAsync(string number, string countryCode, string applicationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, bool acceptNotFound = false, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(number))
            throw new ArgumentNullException(nameof(number));

        if (string.IsNullOrEmpty(countryCode))
            throw new ArgumentNullException(nameof(countryCode));

        ct.ThrowIfCancellationRequested();

        // The country code segment comes before the number. For example, number "123" with
        // countryCode "CZ" gives ".../Organizations/identification/CZ/123".
        var resource = $"{ApiVersionPrefix}/Organizations/identification/{Uri.EscapeDataString(countryCode)}/{Uri.EscapeDataString(number)}";

        Logger.LogInformation($"Retrieving organization from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("includeDefaultImages", includeDefaultImages)
            .WithArgument("accessLevel", accessLevel)
            .WithArgument("applicationCode", applicationCode)
            .WithCancellationToken(ct);

        // Not-found handling here works the same way as in the lookup by identifier.
        var result = await GetSingleResultAsync<OrganizationModel>(request, acceptNotFound, ct);

        return result;
    }

    public Task<OrganizationModel> GetOrganizationByIdentificationAsync(string number, string countryCode, string applicationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        // Fixes acceptNotFound to false and keeps the caller's applicationCode.
        return GetOrganizationByIdentificationAsync(number, countryCode, applicationCode, includeDefaultImages, accessLevel, false, ct);
    }

    public Task<OrganizationModel> GetOrganizationByIdentificationAsync(string number, string countryCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        // Fixes both defaults, an empty applicationCode and acceptNotFound false.
        return GetOrganizationByIdentificationAsync(number, countryCode, string.Empty, includeDefaultImages, accessLevel, false, ct);
    }

    public async Task<OrganizationModel> GetOrganizationByIdentificationAsync(string number, string countryCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, bool acceptNotFound = false, CancellationToken ct = default)
    {
        return await GetOrganizationByIdentificationAsync(number, countryCode, string.Empty, includeDefaultImages, accessLevel, acceptNotFound, ct);
    }

    /// <summary>
    /// The named arguments pick the single-string overload below, which parses the combined code.
    /// </summary>
    public Task<OrganizationModel> GetOrganizationByIdentificationAsync(string organizationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        return GetOrganizationByIdentificationAsync(organizationCode, includeDefaultImages, accessLevel, acceptNotFound: false, ct: ct);
    }

    /// <summary>
    /// Not async, so a bad organizationCode throws directly at the call rather than faulting a
    /// task. Cancellation is checked before validation here, which is the reverse of the other
    /// methods.
    /// </summary>
    public Task<OrganizationModel> GetOrganizationByIdentificationAsync(string organizationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, bool acceptNotFound = false, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();
        if (string.IsNullOrEmpty(organizationCode))
        {
            throw new ArgumentException("Empty organization code", nameof(organizationCode));
        }

        // Splits on '|'. Exactly one separator is accepted: "123|CZ" gives 2 parts, while "123"
        // gives 1 and "1|2|CZ" gives 3, and both of those are rejected below.
        var parts = organizationCode.Split('|');
        if (parts.Length != 2)
        {
            throw new ArgumentException("Invalid organization code structure. Expected format is 'number|countryCode'.", nameof(organizationCode));
        }

        // An empty side still passes this check. For example, "|CZ" yields an empty number, which
        // the full overload then rejects with ArgumentNullException.
        var number = parts[0];
        var country = parts[1];
        // Forwards with an empty applicationCode. The number and country are passed in that order,
        // and the full overload then places the country first in the path.
        return GetOrganizationByIdentificationAsync(number, country, string.Empty, includeDefaultImages, accessLevel, acceptNotFound, ct);
    }

    /// <summary>
    /// A null filter sends no paging or search arguments, which leaves paging to the server.
    /// </summary>
    public async Task<CollectionResult<OrganizationListModel>> GetOrganizationsAsync(OrganizationFilter? organizationFilter = null, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Organizations";

        Logger.LogInformation($"Retrieving organization from {CombineUri(resource)}");
        // Only the display and access arguments are attached here. The filter arguments are added
        // by reassigning request, so each chained result is kept.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithArgument("includeDefaultImages", includeDefaultImages).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);

        if (organizationFilter is not null)
        {
            // Offset and Limit are always sent once a filter exists, even when they hold their
            // default values.
            request = request.WithArgument("Offset", organizationFilter.Offset)
                .WithArgument("Limit", organizationFilter.Limit);

            // The text criteria are added only when they are non-empty. For example, a filter with
            // Name "Acme" and empty identification fields adds only Name to Offset and Limit.
            if (!string.IsNullOrEmpty(organizationFilter.Name))
            {
                request = request.WithArgument("Name", organizationFilter.Name);
            }

            if (!string.IsNullOrEmpty(organizationFilter.OrganizationIdentificationCountry))
            {
                request = request.WithArgument("OrganizationIdentificationCountry", organizationFilter.OrganizationIdentificationCountry);
            }

            if (!string.IsNullOrEmpty(organizationFilter.OrganizationIdentificationNumber))
            {
                request = request.WithArgument("OrganizationIdentificationNumber", organizationFilter.OrganizationIdentificationNumber);
            }
        }

        // As<T> sends the request and deserializes the body. Error statuses are not suppressed
        // here, so the library reports a failed response as an exception rather than an empty
        // collection.
        var result = await request.As<CollectionResult<OrganizationListModel>>();

        return result;

    }

    /// <summary>
    /// Posts the model as the request body, with applicationCode and the display options in the
    /// query.
    /// </summary>
    public async Task<OrganizationModel> CreateOrganizationAsync(OrganizationModelCreate model, string applicationCode, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        if (model == null)
            throw new ArgumentNullException(nameof(model));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Organizations";

        Logger.LogInformation($"Create organization on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
            .WithBody(model)
            .WithArgument("applicationCode", applicationCode)
            .WithArgument("includeDefaultImages", includeDefaultImages)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        // There is no not-found handling on create; any error status surfaces from
        // As<OrganizationModel>.
        var result = await request.As<OrganizationModel>();

        return result;
    }

    public async Task<OrganizationModel> CreateOrganizationAsync(OrganizationModelCreate model, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        // Same call as the full form, but applicationCode is empty.
        return await CreateOrganizationAsync(model, string.Empty, includeDefaultImages, accessLevel, ct);
    }

    /// <summary>
    /// Both the identifier and the model are required. The identifier is escaped into the path
    /// exactly as in the lookup.
    /// </summary>
    public async Task<OrganizationModel> UpdateOrganizationAsync(string organizationId, string applicationCode, OrganizationModelUpdate model, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(organizationId))
            throw new ArgumentNullException(nameof(organizationId));

        if (model == null)
            throw new ArgumentNullException(nameof(model));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";
        Logger.LogInformation($"Update organization on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
            .WithBody(model)
            .WithArgument("applicationCode", applicationCode)
            .WithArgument("includeDefaultImages", includeDefaultImages)
            .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);

        // Returns the model that the server sends back after the PUT, not the model that was sent.
        var result = await request.As<OrganizationModel>();

        return result;
    }

    public async Task<OrganizationModel> UpdateOrganizationAsync(string organizationId, OrganizationModelUpdate model, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        // Forwards with an empty applicationCode. Note that the model moves to third position in
        // the full overload.
        return await UpdateOrganizationAsync(organizationId, string.Empty, model, includeDefaultImages, accessLevel, ct);
    }

    /// <summary>
    /// Returns false when the organization does not exist and true on success. Every other failure
    /// throws.
    /// </summary>
    public async Task<bool> DeleteOrganizationByIdAsync(string organizationId, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(organizationId))
            throw new ArgumentNullException(nameof(organizationId));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";

        Logger.LogInformation($"Deleting organization on {CombineUri(resource)}");
        // ignoreHttpErrors is set to true so that a 404 comes back as a message to inspect instead
        // of being thrown by the client before the status check.
        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct)).WithOptions(ignoreHttpErrors: true).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);

        var result = await request.AsMessage();

        // NotFound is checked first, so a missing organization is reported as false rather than as
        // an error.
        if (result.StatusCode == HttpStatusCode.NotFound)
            return false;

        // Any other non-success status, such as 401 or 500, throws HttpRequestException from
        // EnsureSuccessStatusCode. Only a 2xx status reaches the true result.
        result.EnsureSuccessStatusCode();

        return true;
    }

    /// <summary>
    /// The path carries no identifier, so the call itself names no person. It has no not-found
    /// handling, and an error status surfaces from As&lt;PersonModel&gt;.
    /// </summary>
    public async Task<PersonModel> GetCurrentPersonAsync(bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Persons/Current";

        Logger.LogInformation($"Retrieving current person from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithArgument("includeDefaultImages", includeDefaultImages).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);
        var result = await request.As<PersonModel>();


        return result;
    }

    public async Task<PersonModel> GetPersonByIdAsync(string personId, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, bool acceptNotFound = false, CancellationToken ct = default)
    {
        // An empty identifier is rejected with ArgumentNullException, the same as null.
        if (string.IsNullOrEmpty(personId))
            throw new ArgumentNullException(nameof(personId));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Persons/{Uri.EscapeDataString(personId)}";

        Logger.LogInformation($"Retrieving person from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("includeDefaultImages", includeDefaultImages)
            .WithArgument("accessLevel", accessLevel)
            .WithOptions(ignoreHttpErrors: acceptNotFound)
            .WithCancellationToken(ct);

        var result = await GetSingleResultAsync<PersonModel>(request, acceptNotFound, ct);

        return result;
    }

    /// <summary>
    /// personFilter is declared non-nullable but is still checked, so passing null just sends the
    /// request without filter arguments.
    /// </summary>
    public async Task<CollectionResult<PersonListModel>> GetPersonsAsync(PersonFilter personFilter, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Persons";

        Logger.LogInformation($"Retrieving person from {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithArgument("includeDefaultImages", includeDefaultImages).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);

        if (personFilter is not null)
        {
            // As with organizations, paging arguments go out whenever a filter is present, and
            // each text criterion is added only when it is non-empty.
            request = request.WithArgument("Offset", personFilter.Offset)
                .WithArgument("Limit", personFilter.Limit);

            if (!string.IsNullOrEmpty(personFilter.FirstName))
            {
                request = request.WithArgument("FirstName", personFilter.FirstName);
            }

            if (!string.IsNullOrEmpty(personFilter.LastName))
            {
                request = request.WithArgument("LastName", personFilter.LastName);
            }

            if (!string.IsNullOrEmpty(personFilter.Code))
            {
                request = request.WithArgument("Code", personFilter.Code);
            }

            if (!string.IsNullOrEmpty(personFilter.Email))
            {
                request = request.WithArgument("Email", personFilter.Email);
            }
        }

        // Error statuses are not suppressed, so a failed search surfaces as an exception from
        // As<T>.
        var result = await request.As<CollectionResult<PersonListModel>>();

        return result;

    }

    /// <summary>
    /// Unlike organization creation, this has no applicationCode parameter. Only the body, the
    /// image flag and the access level are sent.
    /// </summary>
    public async Task<PersonModel> CreatePersonAsync(PersonModelCreate model, bool includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
    {
        if (model == null)
            throw new ArgumentNullException(nameof(model));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Persons";

        Logger.LogInformation($"Create person on {CombineUri(resource)}");
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct)).WithBody(model).WithArgument("includeDefaultImages", includeDefaultImages).WithArgument("accessLevel", accessLevel).WithCancellationToken(ct);

        // Returns the person that the server sends back. Error statuses surface from
        // As<PersonModel>.
        var result = await request.As<PersonModel>();

        return result;
    }
}
