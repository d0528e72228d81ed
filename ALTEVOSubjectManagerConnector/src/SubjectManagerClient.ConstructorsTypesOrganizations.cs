/*
 * Part of the SubjectManagerClient partial class that builds authenticated HTTP calls to the
 * Subject Manager API for organization relationship types, address and contact types, legal forms
 * and organizations. Each method checks its arguments and the cancellation token, builds a
 * relative resource under the api/v1 or api/v2 prefix, and logs the URI that CombineUri produces.
 * It then awaits AddAuthenticationAndHeaders on the Pathoschild request and chains the body, query
 * arguments and token before reading the response. The IOptions constructor unwraps options.Value
 * and forwards to the other constructor, which hands everything except runtimeContext to the base
 * class. Shorter overloads forward to the full ones with String.Empty or false filled in.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.SubjectManager.Connector.Options;
using ALTEVO.SubjectManager.Contracts.Model;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;
using System.Collections.Generic;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.SubjectManager.Connector
{
    /// <summary>
    /// The default Subject Manager client.
    /// </summary>
    public partial class SubjectManagerClient : SecuredApiClientBase<SubjectManagerClientOptions, IConnectorTokenProvider>,
        ISubjectManagerClientContactEndpoint,
        ISubjectManagerClientContactGroupEndpoint,
        ISubjectManagerClientCurrencyEndpoint,
        ISubjectManagerClientCurrencyExchangeRateEndpoint,
        ISubjectManagerClientOrganizationRelationshipEndpoint,
        ISubjectManagerClientOrganizationRelationshipTypeEndpoint,
        ISubjectManagerClient
    {
        /// <inheritdoc />
        protected override String ApiVersionPrefix => "api/v1";

        /// <summary>
        /// The API2 version prefix.
        /// </summary>
        protected String ApiVersion2Prefix => "api/v2";

        /// <summary>
        /// Gets the runtime context.
        /// </summary>
        /// <value>
        /// The runtime context that owns this configuration.
        /// </value>
        public IRuntimeContext RuntimeContext
        {
            // Get-only auto-property, so it can be set only in a constructor; the constructor
            // below is where it is assigned.
            get;
        }

        /// <inheritdoc cref="SubjectManagerClient"/>
        /// <param name="options">See <see cref="SubjectManagerClientOptions"/>.</param>
        /// <param name="logger">See <see cref="global::Microsoft.Extensions.Logging.ILogger"/>.</param>
        /// <param name="tokenProvider">See <see cref="IConnectorTokenProvider"/>.</param>
        /// <param name="headerProviders">See <see cref="IRequestHeaderProvider"/>.</param>
        /// <param name="runtimeContext">See <see cref="IRuntimeContext"/>.</param>
        /// <param name="baseClient">See <see cref="HttpClient"/>.</param>
        /// <param name="manageBaseClient">See <see cref="Boolean"/>.</param>
        public SubjectManagerClient(SubjectManagerClientOptions options, ILogger logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, IRuntimeContext runtimeContext, HttpClient baseClient = null, Boolean manageBaseClient = false)
            : base(options, logger, tokenProvider, headerProviders, baseClient, manageBaseClient)
        {
            // Stored exactly as passed, with no null check, so a null runtimeContext leaves
            // RuntimeContext null.
            RuntimeContext = runtimeContext;
        }

        /// <summary>
        /// Initializes a new instance of the <see cref="SubjectManagerClient"/> class.
        /// </summary>
        /// <param name="options">See <see cref="IOptions{TOptions}"/>.</param>
        /// <param name="logger">See <see cref="global::Microsoft.Extensions.Logging.ILogger"/>.</param>
        /// <param name="tokenProvider">See <see cref="IConnectorTokenProvider"/>.</param>
        /// <param name="headerProviders">See <see cref="IRequestHeaderProvider"/>.</param>
        /// <param name="runtimeContext">See <see cref="IRuntimeContext"/>.</param>
        /// <param name="baseClient">See <see cref="HttpClient"/>.</param>
        /// <param name="manageBaseClient">See <see cref="Boolean"/>.</param>
        public SubjectManagerClient(IOptions<SubjectManagerClientOptions> options, ILogger logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, IRuntimeContext runtimeContext, HttpClient baseClient = null, Boolean manageBaseClient = false)
            : this(options.Value, logger, tokenProvider, headerProviders, runtimeContext, baseClient, manageBaseClient)
        { }

        #region Organization relationship types

        /// <summary>
        /// Explicit interface implementation, so callers can reach it only through an
        /// ISubjectManagerClientOrganizationRelationshipTypeEndpoint reference and not through a
        /// SubjectManagerClient variable.
        /// </summary>
        async Task<OrganizationRelationshipTypeModel> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.CreateNewAsync(DataAccessLevel accessLevel, OrganizationRelationshipTypeModelCreate model, CancellationToken ct)
        {
            // Rejected before any network work, so a null model never produces a request.
            if (model is null)
                throw new ArgumentNullException(nameof(model));

            // Checked before the awaited header step, so a token that is already cancelled throws
            // OperationCanceledException without touching the HTTP client.
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationshipTypes";
            // Only the URI is logged, never the model body.
            Logger.LogInformation($"Create Organization relationship type on {CombineUri(resource)}");

            // AddAuthenticationAndHeaders is awaited on the bare POST first, then the model body,
            // the accessLevel query argument and the cancellation token are chained onto the
            // request it returns.
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                .WithBody(model)
                .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);
            // With ignoreHttpErrors left at its default, an error status throws from the client
            // instead of yielding a model.
            var result = await request.As<OrganizationRelationshipTypeModel>();

            return result;
        }

        /// <summary>
        /// Returns false for a missing resource instead of throwing, so a caller can tell "already
        /// gone" apart from other failures.
        /// </summary>
        async Task<bool> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.DeleteAsync(DataAccessLevel accessLevel, string id, CancellationToken ct)
        {
            // IsNullOrEmpty also rejects an empty string, which would otherwise produce a resource
            // ending in a bare slash.
            if (String.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();

            // The id is escaped as a single path segment: for example "a/b" becomes "a%2Fb",
            // giving api/v1/OrganizationRelationshipTypes/a%2Fb rather than an extra route level.
            var resource = $"{ApiVersionPrefix}/OrganizationRelationshipTypes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Deleting Organization relationship type on {CombineUri(resource)}");

            // ignoreHttpErrors is true so that a 404 reaches the status switch below instead of
            // being thrown by the client.
            var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
                .WithArgument(nameof(accessLevel), accessLevel)
                .WithOptions(ignoreHttpErrors: true)
            .WithCancellationToken(ct);
            // AsMessage yields the raw HttpResponseMessage, because the status code has to be
            // inspected rather than a body deserialized.
            var result = await request.AsMessage();

            // A 404 gives false. Any other status goes through EnsureSuccessStatusCode, which
            // throws HttpRequestException for a non-success code and returns the same message on
            // success, so the not-null test yields true.
            return result.StatusCode switch
            {
                HttpStatusCode.NotFound => false,
                _ => result.EnsureSuccessStatusCode() is not null
            };
        }

        /// <summary>
        /// Also an explicit implementation; it sends a PUT with the update model and returns the
        /// model the server sends back.
        /// </summary>
        async Task<OrganizationRelationshipTypeModel> ISubjectManagerClientOrganizationRelationshipTypeEndpoint.UpdateAsync(DataAccessLevel accessLevel, string id, OrganizationRelationshipTypeModelUpdate model, CancellationToken ct)
        {
            // The id is checked before the model, so when both are invalid the exception names id.
            if (String.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            if (model is null)
                throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/OrganizationRelationshipTypes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Update Organization relationship type on {CombineUri(resource)}");

            // Same order as the create call: headers first, then body, accessLevel and token, only
            // with PUT on the escaped id path.
            var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
                .WithBody(model)
                .WithArgument(nameof(accessLevel), accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<OrganizationRelationshipTypeModel>();

            return result;
        }

        #endregion

        #region Types

        /// <inheritdoc />
        public async Task<CollectionResult<AddressTypeListModel>> GetAddressTypesAsync(DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            // GetAddressTypesAsync takes no id or body, so the cancellation check is the only
            // precondition.
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/AddressTypes";
            Logger.LogInformation($"Retrieving Address types from {CombineUri(resource)}");

            // The query argument is written as the literal "accessLevel", matching what nameof
            // produced in the relationship-type methods.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<CollectionResult<AddressTypeListModel>>();

            return result;
        }

        /// <inheritdoc />
        [Obsolete("Use GetContactTypes2Async instead.")]
        public async Task<CollectionResult<ContactTypeListModel>> GetContactTypesAsync(DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            // Kept only for the v1 ContactTypes route; the Obsolete attribute warns callers at
            // compile time but the call still runs.
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/ContactTypes";
            Logger.LogInformation($"Retrieving Contact types from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<CollectionResult<ContactTypeListModel>>();

            return result;
        }

        /// <inheritdoc />
        public async Task<CollectionResult<ContactTypeListModel2>> GetContactTypes2Async(DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // Same call as GetContactTypesAsync except for the api/v2 prefix and the
            // ContactTypeListModel2 result type.
            var resource = $"{ApiVersion2Prefix}/ContactTypes";
            Logger.LogInformation($"Retrieving Contact types from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<CollectionResult<ContactTypeListModel2>>();

            return result;
        }

        /// <inheritdoc />
        public async Task<ContactTypeModel> GetContactTypeByIdAsync(String id, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            // The id is checked here as well as in the overload, so the exception comes from this
            // method's frame.
            if (String.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            // Delegates with acceptNotFound false, so the overload does not switch on
            // ignoreHttpErrors.
            var result = await GetContactTypeByIdAsync(id, accessLevel, false, ct);

            // Turns a null result into KeyNotFoundException, so this overload never returns null
            // to its caller.
            if (result == null)
                throw new KeyNotFoundException("Contact type by id not found.");

            return result;
        }

        /// <inheritdoc />
        public async Task<ContactTypeModel> GetContactTypeByIdAsync(String id, DataAccessLevel accessLevel, Boolean acceptNotFound, CancellationToken ct = default)
        {
            // Rejects a null or empty id before escaping, just as the delete and update calls do.
            if (String.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();

            // Single contact types are read only from the api/v2 route, whatever prefix the list
            // call used.
            var resource = $"{ApiVersion2Prefix}/ContactTypes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Retrieving Contact group from {CombineUri(resource)}");

            // ignoreHttpErrors follows acceptNotFound: when it is true, error statuses are not
            // thrown by the client and handling is left to GetSingleResultAsync.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("accessLevel", accessLevel)
            .WithOptions(ignoreHttpErrors: acceptNotFound)
            .WithCancellationToken(ct);
            // Reading the response is delegated to GetSingleResultAsync, which also receives
            // acceptNotFound and the token.
            var result = await GetSingleResultAsync<ContactTypeModel>(request, acceptNotFound, ct);

            return result;
        }

        /// <inheritdoc />
        public async Task<ContactTypeModel> UpdateContactTypeAsync(String id, ContactTypeModelUpdate model, DataAccessLevel accessLevel, CancellationToken ct = default)
        {
            // Checks the id first and then the model, with the same precondition order as the
            // relationship-type update.
            if (String.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            if (model is null)
                throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersion2Prefix}/ContactTypes/{Uri.EscapeDataString(id)}";
            Logger.LogInformation($"Update Contact group on {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.PutAsync(resource), ct))
                .WithBody(model)
                .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<ContactTypeModel>();

            return result;
        }
        
        /// <inheritdoc />
        public async Task<LegalFormModel> GetLegalFormByIdAsync(String legalFormId, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            // There is no id check here; a null legalFormId surfaces as ArgumentNullException from
            // Uri.EscapeDataString on the next line, after the cancellation check.
            ct.ThrowIfCancellationRequested();

            // Legal forms use the v1 prefix, and the id is escaped the same way as the other path
            // segments.
            var resource = $"{ApiVersionPrefix}/LegalForms/{Uri.EscapeDataString(legalFormId)}";
            Logger.LogInformation($"Retrieving legal forms from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<LegalFormModel>();

            return result;
        }

        /// <inheritdoc />
        public async Task<CollectionResult<LegalFormListModel>> GetLegalFormsAsync(DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/LegalForms";
            Logger.LogInformation($"Retrieving legal forms from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<CollectionResult<LegalFormListModel>>();

            return result;
        }

        /// <inheritdoc />
        public async Task<LegalFormModel> CreateLegalForm(LegalFormModelCreate model, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            // Only cancellation is checked; the model goes to WithBody as given.
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/LegalForms";
            Logger.LogInformation($"Create legal forms on {CombineUri(resource)}");

            // Here accessLevel is chained before the body, and both end up on the same POST
            // request.
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                .WithArgument("accessLevel", accessLevel)
                .WithBody(model)
            .WithCancellationToken(ct);
            var result = await request.As<LegalFormModel>();

            return result;
        }

        #endregion

        #region Organizations

        /// <inheritdoc />
        public async Task<OrganizationSpaceOwnerModel> GetSpaceOwnerOrganizationAsync(String applicationCode, Boolean includeDefaultImages = false, CancellationToken ct = default)
        {
            // applicationCode is not validated and is sent as a query argument as given, next to
            // includeDefaultImages.
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Organizations/SpaceOwner";
            Logger.LogInformation($"Retrieving space owner organization from {CombineUri(resource)}");

            // Both query arguments are added after the awaited header step; unlike the
            // current-organization call, no accessLevel is sent.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("applicationCode", applicationCode)
                .WithArgument("includeDefaultImages", includeDefaultImages)
            .WithCancellationToken(ct);
            var result = await request.As<OrganizationSpaceOwnerModel>();

            return result;
        }

        /// <inheritdoc />
        public async Task<OrganizationSpaceOwnerModel> GetSpaceOwnerOrganizationAsync(Boolean includeDefaultImages = false, CancellationToken ct = default)
        {
            // Convenience overload: it sends String.Empty as applicationCode and forwards the
            // image flag and token unchanged.
            return await GetSpaceOwnerOrganizationAsync(String.Empty, includeDefaultImages, ct);
        }

        /// <inheritdoc />
        public async Task<OrganizationModel> GetCurrentOrganizationAsync(String applicationCode, Boolean includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            // Same flow as the space-owner call, but against Organizations/Current, and
            // accessLevel is added as a third query argument.
            ct.ThrowIfCancellationRequested();

            var resource = $"{ApiVersionPrefix}/Organizations/Current";
            Logger.LogInformation($"Retrieving current organization from {CombineUri(resource)}");

            // All three query arguments are attached together; applicationCode may be String.Empty
            // when this is reached through the short overload.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("applicationCode", applicationCode)
                .WithArgument("includeDefaultImages", includeDefaultImages)
                .WithArgument("accessLevel", accessLevel)
            .WithCancellationToken(ct);
            var result = await request.As<OrganizationModel>();

            return result;
        }

        /// <inheritdoc />
        public async Task<OrganizationModel> GetCurrentOrganizationAsync(Boolean includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            // Forwards with String.Empty as applicationCode and keeps includeDefaultImages,
            // accessLevel and ct as given.
            return await GetCurrentOrganizationAsync(String.Empty, includeDefaultImages, accessLevel, ct);
        }

        /// <inheritdoc />
        public Task<OrganizationModel> GetOrganizationByIdAsync(String organizationId, String applicationCode, Boolean includeDefaultImages = false, DataAccessLevel accessLevel = DataAccessLevel.Default, CancellationToken ct = default)
        {
            // Not async: it returns the task of the fuller overload directly, passing false as the
            // extra Boolean argument placed before the token.
            return GetOrganizationByIdAsync(organizationId, applicationCode, includeDefaultImages, accessLevel, false, ct);
        }
        #endregion
    }
}
