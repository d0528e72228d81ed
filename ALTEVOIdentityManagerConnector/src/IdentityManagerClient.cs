/*
 * Typed HTTP client for an identity-management REST API, built on a secured base client that
 * supplies the HTTP client, logger, token handling and URI combining. Most methods follow one
 * pattern: check cancellation, build a path under the version prefix with escaped segments, and
 * log the full URI. Each then adds authentication (and in most methods request headers), the
 * cancellation token and any options, then sends the request and deserializes the reply.
 * GetRoleMembersAsync chains two requests, feeding the first reply's Id into the second path. The
 * Check methods send a version as an If-None-Match entity tag and return true only on 304 Not
 * Modified, while the Import methods post a definition and return the server's result.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Microsoft.Net.Http.Headers;
using Pathoschild.Http.Client;
using System.Net;
using EntityTagHeaderValue = System.Net.Http.Headers.EntityTagHeaderValue;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>, IIdentityManagerClient, IIdentityManagerClientApplicationsEndpoint, IIdentityManagerClientAuthorizationEndpoint, IIdentityManagerClientRightsObjectGroupsEndpoint, IIdentityManagerClientLicensesEndpoint, IIdentityManagerClientAccountEndpoint, IIdentityManagerClientProcessEndpoint, IIdentityManagerClientRightsObjectGroupOptionsEndpoint, IIdentityManagerClientRolesEndpoint, IIdentityManagerClientTenantRequestsEndpoint
{
    /// <summary>
    /// Every resource path in this class starts with this prefix and is resolved against the base
    /// client's address, e.g. "api/v1/Organizations".
    /// </summary>
    protected override string ApiVersionPrefix => "api/v1";

    /// <summary>
    /// Unwraps the options container and forwards to the constructor that takes the options object;
    /// a null container passes null options on to the base.
    /// </summary>
    public IdentityManagerClient(IOptions<IdentityManagerClientOptions> options, ILogger<IdentityManagerClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient? baseClient = null, bool manageBaseClient = false)
       : this((options != null) ? options.Value : null, logger, tokenProvider, headerProviders, baseClient, manageBaseClient)
    {
    }

    /// <summary>
    /// The base class receives every argument unchanged, including whether it should take ownership
    /// of the supplied HttpClient.
    /// </summary>
    public IdentityManagerClient(IdentityManagerClientOptions options, ILogger<IdentityManagerClient> logger, IConnectorTokenProvider tokenProvider, IEnumerable<IRequestHeaderProvider> headerProviders, HttpClient? baseClient = null, bool manageBaseClient = false)
       : base(options, logger, tokenProvider, headerProviders, baseClient, manageBaseClient)
    {
    }

    /// <summary>
    /// Resolves members in two round trips: the role is first looked up by its code, then its
    /// server-side Id is used to list the person accounts.
    /// </summary>
    public async Task<CollectionResult<RolePersonAccountModel>> GetRoleMembersAsync(string roleCode, CancellationToken ct = default)
    {
        // Checked before any work so a cancelled call sends nothing.
        ct.ThrowIfCancellationRequested();

        // Escaping keeps a code with reserved characters inside one path segment, e.g. "a b/c"
        // becomes "a%20b%2Fc"; a null code makes Uri.EscapeDataString throw ArgumentNullException.
        var resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";
        Logger.LogDebug("Retrieving data from {uri}", CombineUri(resource));
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithCancellationToken(ct);

        var role = await request.As<RoleModel>();

        // Checked again between the two requests so cancellation after the lookup skips the second
        // call.
        ct.ThrowIfCancellationRequested();

        // The second request is keyed by the Id from the first reply, not by the code the caller
        // passed.
        resource = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(role.Id)}/personAccounts";
        Logger.LogDebug("Retrieving data from {uri}", CombineUri(resource));
        request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithCancellationToken(ct);

        var result = await request.As<CollectionResult<RolePersonAccountModel>>();

        return result;
    }

    public async Task<RoleModel> CreateRoleAsync(RoleModelCreate model, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Roles";
        Logger.LogDebug("Create or update data to {uri}", CombineUri(resource));
        // The model is sent as the POST body; passing false as the first WithOptions argument
        // turns off ignoring HTTP errors, so an error status surfaces as an exception instead of
        // being deserialized.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                     .WithOptions(false)
                     .WithCancellationToken(ct);

        return await request.As<RoleModel>();
    }
    public async Task<AccountRoleModel> CreateAccountRoleAsync(AccountRoleModelCreate model, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/AccountRoles";
        Logger.LogDebug("Create or update data to {uri}", CombineUri(resource));
        // Same request shape as CreateRoleAsync, but posted to the account-role resource.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                     .WithOptions(false)
                     .WithCancellationToken(ct);

        return await request.As<AccountRoleModel>();
    }

    public async Task<AccountModel> GetAccountAsync(string userId, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        // The user id is escaped into a single path segment.
        var resource = $"{ApiVersionPrefix}/Accounts/{Uri.EscapeDataString(userId)}";
        Logger.LogDebug("Retrieving data from {uri}", CombineUri(resource));
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithCancellationToken(ct);

        var result = await request.As<AccountModel>();

        return result;
    }
    public async Task<OrganizationModel> GetOrganizationAsync(string organizationId, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";
        Logger.LogDebug("Retrieving data from {uri}", CombineUri(resource));
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithCancellationToken(ct);

        var result = await request.As<OrganizationModel>();

        return result;
    }
    public async Task<CollectionResult<OrganizationModel>> GetOrganizationsAsync(PagingFilter pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Organizations";
        Logger.LogDebug("Retrieving data from {uri}", CombineUri(resource));
        // The paging filter is attached after the token and becomes query-string arguments built
        // from its properties.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithCancellationToken(ct);
        request = request.WithArguments(pagingFilter);

        var result = await request.As<CollectionResult<OrganizationModel>>();

        return result;
    }
    public async Task<OrganizationModel> GetOrganizationByCodeAsync(string organizationCode, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        // The code sits after a fixed "byCode" segment, unlike the role lookup where "byCode"
        // follows the code.
        var resource = $"{ApiVersionPrefix}/Organizations/byCode/{Uri.EscapeDataString(organizationCode)}";
        Logger.LogDebug("Retrieving data from {uri}", CombineUri(resource));
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithCancellationToken(ct);

        var result = await request.As<OrganizationModel>();

        return result;
    }
    public Task<OrganizationModel> GetOrganizationByIdentificationNumberAndCountryCodeAsync(string identificationNumber, string countryCode, CancellationToken ct)
    {
        // Builds a composite code by joining the two values with a pipe, e.g. "12345678" and "CZ"
        // give "12345678|CZ", which GetOrganizationByCodeAsync escapes to "12345678%7CCZ" in the
        // path.
        return GetOrganizationByCodeAsync(identificationNumber + "|" + countryCode, ct);
    }
    public Task<CollectionResult<ExternalManagementAccountPersonModel>> GetExternalManagementAccountPersonAsync(ExternalManagementAccountPersonQueryFilter filter, PagingFilter pagingFilter, CancellationToken ct = default)
    {
        // Delegates with includeCode set to false.
        return GetExternalManagementAccountPersonAsync(filter, pagingFilter, false, ct);
    }
    public async Task<CollectionResult<ExternalManagementAccountPersonModel>> GetExternalManagementAccountPersonAsync(ExternalManagementAccountPersonQueryFilter filter, PagingFilter pagingFilter, bool includeCode, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/ExternalManagementAccountPerson";
        Logger.LogDebug("Retrieving data from {uri}", CombineUri(resource));
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                    .WithOptions(false)
                    .WithCancellationToken(ct);
        // Both filter objects contribute query arguments to the same request.
        request = request.WithArguments(filter);
        request = request.WithArguments(pagingFilter);
        // When includeCode is false no argument is added at all, rather than sending
        // includeCode=false.
        if (includeCode)
        {
            request = request.WithArgument("includeCode", true);
        }
        return await request.As<CollectionResult<ExternalManagementAccountPersonModel>>();
    }

    public async Task<ExternalManagementAccountPersonModel> CreateOrUpdateExternalManagementAccountAndPersonAsync(ExternalManagementAccountPersonCreateOrUpdate model, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/ExternalManagementAccountPerson";
        Logger.LogDebug("Create or update data to {uri}", CombineUri(resource));
        // Create and update share one POST endpoint; the server decides which applies.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                        .WithOptions(false)
                        .WithCancellationToken(ct);

        return await request.As<ExternalManagementAccountPersonModel>();
    }

    public async Task<bool> CheckRightObjectsDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Process/CheckBuiltInRightObjectsImport";
        Logger.LogInformation("Check rights object definition {Uri}", CombineUri(resource));

        // The version is wrapped in double quotes as an entity tag requires, e.g. "1.2" is sent as
        // If-None-Match: "1.2"; a version containing a double quote makes the constructor throw a
        // FormatException.
        var eTag = new EntityTagHeaderValue($"\"{version}\"");
        // This method calls AddAuthentication, whereas the other two Check methods call
        // AddAuthenticationAndHeaders.
        var request = (await AddAuthentication(Client.GetAsync(resource), ct))
                     .WithArgument(nameof(applicationCode), applicationCode)
                     .WithArgument(nameof(featureCode), featureCode)
                     .WithHeader(HeaderNames.IfNoneMatch, eTag.ToString())
                     .WithOptions(ignoreHttpErrors: true)
                     .WithCancellationToken(ct)
                     .AddDefaultRetryPolicy();

        // HTTP errors are ignored on this request so the raw response can be read even though 304
        // is outside the 2xx success range.
        var response = await request.AsResponse();

        // Only 304 means the stored definition matches the version; any other status, such as 200
        // or 404, returns false.
        return response.Status == HttpStatusCode.NotModified;
    }

    /// <summary>
    /// Kept for existing callers and simply forwards to ImportRightsObjectsDefinitionAsync.
    /// </summary>
    [Obsolete("Use ImportRightsObjectsDefinitionAsync instead")]
    public async Task<BuiltInRightsObjectImportModel> ImportApplicationRightsObjectsDefinitionAsync(ApplicationRightsObjectsDefinition definition, CancellationToken ct)
    {
        return await ImportRightsObjectsDefinitionAsync(definition, ct);
    }
    public async Task<BuiltInRightsObjectImportModel> ImportRightsObjectsDefinitionAsync(ApplicationRightsObjectsDefinition definition, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Process/ImportBuiltInRightsObjects";
        Logger.LogInformation("Update metadata of Rights objects {Uri}", CombineUri(resource));

        // Error statuses throw here, unlike the Check requests, so a failed import cannot be
        // mistaken for a result.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, definition), ct))
                     .WithOptions(ignoreHttpErrors: false)
                     .WithCancellationToken(ct)
                     .AddDefaultRetryPolicy();

        return await request.As<BuiltInRightsObjectImportModel>();
    }

    public async Task<bool> CheckRolesDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Process/CheckBuiltInRolesImport";
        Logger.LogInformation("Check roles definition {Uri}", CombineUri(resource));

        // Uses the same quoted entity-tag rule as the rights-object check, with the same
        // FormatException on an embedded double quote.
        var eTag = new EntityTagHeaderValue($"\"{version}\"");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithArgument(nameof(applicationCode), applicationCode)
                     .WithArgument(nameof(featureCode), featureCode)
                     .WithHeader(HeaderNames.IfNoneMatch, eTag.ToString())
                     .WithOptions(ignoreHttpErrors: true)
                     .WithCancellationToken(ct)
                     .AddDefaultRetryPolicy();

        var response = await request.AsResponse();

        // True only on 304 Not Modified; every other status means the roles need importing or the
        // check failed.
        return response.Status == HttpStatusCode.NotModified;
    }

    public async Task<BuiltInRoleImportModel> ImportRolesDefinitionAsync(ApplicationRolesDefinition definition, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Process/ImportBuiltInRoles";
        Logger.LogInformation("Update metadata of Roles {Uri}", CombineUri(resource));

        // Posts the whole roles definition; HTTP errors raise exceptions.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, definition), ct))
                     .WithOptions(ignoreHttpErrors: false)
                     .WithCancellationToken(ct)
                     .AddDefaultRetryPolicy();

        return await request.As<BuiltInRoleImportModel>();
    }

    public async Task<bool> CheckRoleAuthorizationDefinitionAsync(string applicationCode, string featureCode, string version, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        // Same conditional-request pattern as the other two Check methods, against the
        // role-authorization resource.
        var resource = $"{ApiVersionPrefix}/Process/CheckBuiltInRoleAuthorizationsImport";
        Logger.LogInformation("Check role authorization definition {Uri}", CombineUri(resource));

        var eTag = new EntityTagHeaderValue($"\"{version}\"");
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                     .WithArgument(nameof(applicationCode), applicationCode)
                     .WithArgument(nameof(featureCode), featureCode)
                     .WithHeader(HeaderNames.IfNoneMatch, eTag.ToString())
                     .WithOptions(ignoreHttpErrors: true)
                     .WithCancellationToken(ct)
                     .AddDefaultRetryPolicy();

        var response = await request.AsResponse();

        // True only on 304, in the same way as the other Check methods.
        return response.Status == HttpStatusCode.NotModified;
    }
}
