/*
 * Wraps HTTP calls to a subject manager API for contacts, contact groups and currencies in one
 * partial client. Each call checks cancellation, builds a path under ApiVersionPrefix with escaped
 * segments, logs the full URI, awaits AddAuthenticationAndHeaders on the unsent Pathoschild
 * request, then adds query arguments and the token. Single lookups come in pairs: the overload
 * without acceptNotFound forwards with false and turns a null result into KeyNotFoundException,
 * while the other hands the request to GetSingleResultAsync. Deletes and the contact group sync
 * turn off HTTP error throwing and map the response status to a bool.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Net;

namespace ALTEVO.SubjectManager.Connector
{
    public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
                                        ISubjectManagerClientContactEndpoint,
                                        ISubjectManagerClientContactGroupEndpoint,
                                        ISubjectManagerClientCurrencyEndpoint,
                                        ISubjectManagerClientCurrencyExchangeRateEndpoint,
                                        ISubjectManagerClientOrganizationRelationshipEndpoint,
                                        ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
                                        ISubjectManagerClient
    {
        public async Task<ContactModel2> GetContactByIdAsync(string id, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            // The id is checked here and again in the overload it forwards to, so a blank id fails
            // before any request is built.
            if (string.IsNullOrWhiteSpace(id))
            {
                throw new ArgumentNullException(nameof(id));
            }

            // A null coming back is turned into KeyNotFoundException below, so callers of this
            // overload never receive null.
            var result = await GetContactByIdAsync(id, accessLevel, false, ct);

            if (result == null)
            {
                throw new KeyNotFoundException("Contact by id not found.");
            }

            return result;
        }

        public async Task<ContactModel2> GetContactByIdAsync(string id, DataAccessLevel accessLevel, bool acceptNotFound, CancellationToken ct = default)
        {
            if (string.IsNullOrWhiteSpace(id))
            {
                throw new ArgumentNullException(nameof(id));
            }

            // Cancellation is checked before authentication is added, so a token that is already
            // cancelled stops the call before any request work starts.
            ct.ThrowIfCancellationRequested();

            // Escaping keeps the id a single path segment. For example, "a/b" becomes "a%2Fb"
            // instead of adding an extra level to the route.
            var resource = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Retrieving contact from {CombineUri(resource)}");
            // AddAuthenticationAndHeaders is awaited around the request before the fluent chain
            // continues, and accessLevel is sent as a query-string argument.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);

            // How a missing contact is reported depends on GetSingleResultAsync and the
            // acceptNotFound flag passed to it.
            var result = await GetSingleResultAsync<ContactModel2>(request, acceptNotFound, ct);
            return result;
        }

        public async Task<ContactModel2> CreateContactOrganizationAsync(string organizationId, ContactModelCreate model, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            if (string.IsNullOrWhiteSpace(organizationId))
            {
                throw new ArgumentNullException(nameof(organizationId));
            }

            if (model == null)
            {
                throw new ArgumentNullException(nameof(model));
            }

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(organizationId)}/organization";
            Logger.LogInformation($"Create contact on {CombineUri(resource)}");
            // organizationId is sent both as a path segment and as a query argument, and the model
            // is serialized as the POST body.
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                          .WithBody(model)
                          .WithArgument("organizationId", organizationId)
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);
            // HTTP errors are not ignored on this request, so a non-success status makes the
            // Pathoschild client throw instead of returning a model.
            var result = await request.As<ContactModel2>();
            return result;
        }

        public async Task<ContactModel2> UpdateContactOrganizationAsync(string organizationId, string contactId, ContactModelUpdate model, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            if (string.IsNullOrWhiteSpace(organizationId))
            {
                throw new ArgumentNullException(nameof(organizationId));
            }

            if (string.IsNullOrWhiteSpace(contactId))
            {
                throw new ArgumentNullException(nameof(contactId));
            }

            if (model == null)
            {
                throw new ArgumentNullException(nameof(model));
            }

            ct.ThrowIfCancellationRequested();

            // Both ids are escaped on their own, so each stays a separate segment under the
            // organization route.
            var resource = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(organizationId)}/organization/{Uri.EscapeDataString(contactId)}";
            Logger.LogInformation($"Update contact on {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
                .WithBody(model)
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);
            var result = await request.As<ContactModel2>();
            return result;
        }

        public async Task<bool> DeleteContactOrganizationAsync(string organizationId, string id, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            if (string.IsNullOrWhiteSpace(organizationId))
            {
                throw new ArgumentNullException(nameof(organizationId));
            }

            if (string.IsNullOrWhiteSpace(id))
            {
                throw new ArgumentNullException(nameof(id));
            }

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(organizationId)}/organization/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Deleting contact on {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: true)
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);
            var result = await request.AsMessage();
            // 404 returns false. Any other error status throws HttpRequestException from
            // EnsureSuccessStatusCode, and a success status returns true. For example, 404 gives
            // false, 500 throws and 204 gives true.
            switch (result.StatusCode)
            {
                case HttpStatusCode.NotFound:
                    return false;
            }
            result.EnsureSuccessStatusCode();
            return true;
        }

        public async Task<CollectionResult<ContactModel2>> GetContactsOrganizationAsync(string organizationId, string applicationCode, PagingFilter pagingFilter, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            if (string.IsNullOrWhiteSpace(organizationId))
            {
                throw new ArgumentNullException(nameof(organizationId));
            }

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Contacts/{Uri.EscapeDataString(organizationId)}/organization";
            Logger.LogInformation($"Retrieving contact list from {CombineUri(resource)}");
            // applicationCode is added without a check, unlike organizationId, which must not be
            // blank.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithArgument("applicationCode", applicationCode)
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);

            // Paging arguments are sent only when a filter is given, with the property names as
            // keys. For example, Offset 20 and Limit 10 add Offset=20 and Limit=10 to the query.
            if (pagingFilter != null)
            {
                request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
                request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
            }

            // Without ignoreHttpErrors, any non-success status throws here rather than returning
            // an empty collection.
            var result = await request.As<CollectionResult<ContactModel2>>();
            return result;
        }

        public async Task<ContactGroupModel> GetContactGroupByIdAsync(string id, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            // The contact group lookups use IsNullOrEmpty, so a whitespace id such as "  " passes
            // validation and is sent escaped as "%20%20".
            if (string.IsNullOrEmpty(id))
            {
                throw new ArgumentNullException(nameof(id));
            }
            var result = await GetContactGroupByIdAsync(id, accessLevel, false, ct);

            if (result == null)
            {
                throw new KeyNotFoundException("Contact group by id not found.");
            }

            return result;
        }

        public async Task<ContactGroupModel> GetContactGroupByIdAsync(string id, DataAccessLevel accessLevel, bool acceptNotFound, CancellationToken ct = default)
        {
            if (string.IsNullOrEmpty(id))
            {
                throw new ArgumentNullException(nameof(id));
            }

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/ContactGroups/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Retrieving Contact group from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);

            var result = await GetSingleResultAsync<ContactGroupModel>(request, acceptNotFound, ct);
            return result;
        }

        /// <summary>
        /// Every argument is optional in practice: with a null filter the server receives only
        /// accessLevel.
        /// </summary>
        public async Task<CollectionResult<ContactGroupListModel>> GetContactGroupsAsync(PagingFilter pagingFilter, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/ContactGroups";
            Logger.LogInformation($"Retrieving Contact groups from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                            .WithArgument("accessLevel", accessLevel)
                            .WithCancellationToken(ct);

            if (pagingFilter != null)
            {
                request = request.WithArgument(nameof(pagingFilter.Offset), pagingFilter.Offset);
                request = request.WithArgument(nameof(pagingFilter.Limit), pagingFilter.Limit);
            }

            var result = await request.As<CollectionResult<ContactGroupListModel>>();
            return result;
        }

        /// <summary>
        /// code is not validated in either overload. A null code fails in Uri.EscapeDataString with
        /// ArgumentNullException after the cancellation check.
        /// </summary>
        public async Task<ContactGroupModel> GetContactGroupByCodeAsync(string code, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            var result = await GetContactGroupByCodeAsync(code, accessLevel, false, ct);

            if (result == null)
            {
                throw new KeyNotFoundException("Contact group by code not found.");
            }

            return result;
        }

        public async Task<ContactGroupModel> GetContactGroupByCodeAsync(string code, DataAccessLevel accessLevel, bool acceptNotFound, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // In this route the code segment comes before "byCode", while the currency route puts
            // "byCode" first.
            var resource = $"{ApiVersionPrefix}/ContactGroups/{Uri.EscapeDataString(code)}/byCode";
            Logger.LogInformation($"Retrieving Contact group from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);

            var result = await GetSingleResultAsync<ContactGroupModel>(request, acceptNotFound, ct);
            return result;
        }

        public async Task<bool> SyncContactGroupsAsync(CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/ContactGroups/SyncContactGroups";
            Logger.LogInformation($"Synchronizing contact groups from {CombineUri(resource)}");
            // HTTP errors are ignored, so no status code raises an exception from this call.
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct);
            var result = await request.AsMessage();
            // Only 204 counts as success. Any other status, including 200, returns false.
            if (result.StatusCode == HttpStatusCode.NoContent)
            {
                return true;
            }
            return false;
        }

        /// <inheritdoc />
        async Task<CurrencyModel> ISubjectManagerClientCurrencyEndpoint.CreateNewAsync(DataAccessLevel accessLevel, CurrencyModelCreate model, CancellationToken ct)
        {
            // This is an explicit interface implementation, so it is reachable only through
            // ISubjectManagerClientCurrencyEndpoint, not by name on the class.
            if (model == null) throw new ArgumentNullException(nameof(model));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Currencies";
            Logger.LogInformation($"Create Currency on {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                          .WithBody(model)
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);
            // Without ignoreHttpErrors, a failed create throws instead of returning null.
            var result = await request.As<CurrencyModel>();
            return result;
        }

        /// <inheritdoc />
        async Task<bool> ISubjectManagerClientCurrencyEndpoint.DeleteAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Currencies/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Deleting Currency on {CombineUri(resource)}");
            // This follows the contact delete pattern: HTTP errors are ignored so that the status
            // can be mapped below.
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
                          .WithOptions(ignoreHttpErrors: true)
                          .WithArgument("accessLevel", accessLevel)
                          .WithCancellationToken(ct);
            var result = await request.AsMessage();
            // 404 returns false, other error statuses throw from EnsureSuccessStatusCode, and
            // success returns true.
            switch (result.StatusCode)
            {
                case HttpStatusCode.NotFound:
                    return false;
            }
            result.EnsureSuccessStatusCode();
            return true;
        }

        /// <inheritdoc />
        async Task<CurrencyModel> ISubjectManagerClientCurrencyEndpoint.GetByCodeAsync(DataAccessLevel accessLevel, string code, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));
            // The four-argument lookup is reached through the Currencies member because an
            // explicit interface implementation cannot be called by name on this class.
            var result = await Currencies.GetByCodeAsync(accessLevel, code, false, ct);

            if (result == null)
            {
                throw new KeyNotFoundException("Currency by code not found.");
            }

            return result;
        }

        /// <inheritdoc />
        async Task<CurrencyModel> ISubjectManagerClientCurrencyEndpoint.GetByCodeAsync(DataAccessLevel accessLevel, string code, bool acceptNotFound, CancellationToken ct)
        {
            if (string.IsNullOrEmpty(code)) throw new ArgumentNullException(nameof(code));
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Currencies/byCode/{Uri.EscapeDataString(code)}";
            Logger.LogInformation($"Retrieving Currency from {CombineUri(resource)}");
            // acceptNotFound is also passed positionally to WithOptions here, which the contact
            // and contact group lookups do not do.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithArgument("accessLevel", accessLevel)
                          .WithOptions(acceptNotFound)
                          .WithCancellationToken(ct);
            var result = await GetSingleResultAsync<CurrencyModel>(request, acceptNotFound, ct);
            return result;
        }

        /// <inheritdoc />
        async Task<CurrencyModel> ISubjectManagerClientCurrencyEndpoint.GetByNumberAsync(DataAccessLevel accessLevel, int number, CancellationToken ct)
        {
            // Only positive numbers are accepted, so 0 or -5 throw before any request.
            if (number <= 0) throw new ArgumentOutOfRangeException(nameof(number));
            var result = await Currencies.GetByNumberAsync(accessLevel, number, false, ct);

            if (result == null)
            {
                throw new KeyNotFoundException("Currency by number not found.");
            }

            return result;
        }

        /// <inheritdoc />
        async Task<CurrencyModel> ISubjectManagerClientCurrencyEndpoint.GetByNumberAsync(DataAccessLevel accessLevel, int number, bool acceptNotFound, CancellationToken ct)
        {
            if (number <= 0) throw new ArgumentOutOfRangeException(nameof(number));
            ct.ThrowIfCancellationRequested();

            // A positive int gives a plain digit string that escaping leaves unchanged. For
            // example, 978 produces the path segment "byNumber/978".
            var resource = $"{ApiVersionPrefix}/Currencies/byNumber/{Uri.EscapeDataString(number.ToString())}";
            Logger.LogInformation($"Retrieving Currency from {CombineUri(resource)}");
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithArgument("accessLevel", accessLevel)
                          .WithOptions(acceptNotFound)
                          .WithCancellationToken(ct);
            // As with the code lookup, the result for a missing currency depends on
            // GetSingleResultAsync and the acceptNotFound flag.
            var result = await GetSingleResultAsync<CurrencyModel>(request, acceptNotFound, ct);
            return result;
        }

    }
}
