/*
 * Sends authenticated requests to a versioned identity-management API for accounts, organizations,
 * rights object groups and roles, and turns each response body into a model. Every method first
 * checks cancellation, builds a path under ApiVersionPrefix and logs the full URI. It then passes
 * the fluent request through AddAuthenticationAndHeaders before attaching the token, options and
 * query arguments, and ends with As to deserialize the body. Methods differ in error handling:
 * some disable throwing on error statuses, SaveRoleAsync enables it, and the rest keep the fluent
 * client's configured behavior.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System.Net.Http.Json;
using System.Text.Json;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient(ILogger<IdentityManagerClient> logger,
  IConnectorTokenProvider apiTokenProvider,
  IOptions<IdentityManagerClientOptions> options,
  IHttpClientFactory httpClientFactory,
  IFluentClient fluentClient,
  HttpResponseInterceptor? responseInterceptor = null)
  : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>(
      logger, apiTokenProvider, options,
      httpClientFactory, fluentClient, responseInterceptor),
    IIdentityManagerClient,
    IIdentityManagerClientApplicationsEndpoint,
    IIdentityManagerClientAuthorizationEndpoint,
    IIdentityManagerClientRightsObjectGroupsEndpoint,
    IIdentityManagerClientLicensesEndpoint,
    IIdentityManagerClientAccountEndpoint,
    IIdentityManagerClientProcessEndpoint,
    IIdentityManagerClientRightsObjectGroupOptionsEndpoint,
    IIdentityManagerClientRolesEndpoint,
    IIdentityManagerClientTenantRequestsEndpoint
{
  /// <summary>
  /// Reads Accounts
  /// </summary>
  public async Task<CollectionResult<ExternalManagementAccountPersonModel>> GetExternalManagementAccountPersonsAsync(ExternalManagementAccountPersonQueryFilter filter, PagingFilter pagingFilter, bool includeCode, CancellationToken ct)
  {
    // Throwing here, before authentication headers are added, means a call cancelled in advance
    // does no token or network work.
    ct.ThrowIfCancellationRequested();

    string url = $"{this.ApiVersionPrefix}/ExternalManagementAccountPerson";
    this.Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

    // With throwExceptions false, an error status does not raise an exception at this point. As
    // still tries to read that body as a collection. Both filter objects are flattened into query
    // arguments on the same request.
    var request = (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct))
      .WithOptions(throwExceptions: false)
      .WithCancellationToken(ct)
      .WithArguments(filter)
      .WithArguments(pagingFilter);

    // The flag is sent only when true, as includeCode=true next to the filter and paging
    // arguments. When false, no argument is sent and the server decides.
    if (includeCode)
    {
      request = request.WithArgument("includeCode", true);
    }

    return await request.As<CollectionResult<ExternalManagementAccountPersonModel>>();
  }

  /// <summary>
  /// Reads Accounts
  /// </summary>
  public async Task<CollectionResult<PersonAccountFlatModel>> GetAllAccountsForPersons(PersonAccountFilter filter, CancellationToken ct)
  {
    ct.ThrowIfCancellationRequested();

    string url = $"{this.ApiVersionPrefix}/Accounts/persons";
    // The URI is passed as a template argument to the logger rather than interpolated into the
    // message.
    this.Logger.LogDebug("Retrieving data from {Url}", this.CombineUri(url));

    // The filter is sent as query arguments to restrict the accounts returned.
    var request = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct);
    // Error statuses are not thrown here, so callers receive whatever As can read from a failed
    // response.
    request = request
        .WithOptions(throwExceptions: false)
        .WithCancellationToken(ct)
        .WithArguments(filter);

    return await request.As<CollectionResult<PersonAccountFlatModel>>();
  }

  /// <summary>
  /// Reads an Account
  /// </summary>
  public async Task<AccountModel> GetAccountAsync(string userId,
    CancellationToken ct)
  {
    ct.ThrowIfCancellationRequested();

    // Escaping keeps the id a single path segment. For example, "a/b" becomes "a%2Fb" instead of
    // adding a path level.
    string url = $"{this.ApiVersionPrefix}/Accounts/{Uri.EscapeDataString(userId)}";
    this.Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

    var request = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct);
    // No WithOptions call is made, so whether an error status throws depends on how the fluent
    // client is configured.
    request = request
        .WithCancellationToken(ct);

    var result = await request.As<AccountModel>();
    return result;
  }

  /// <summary>
  /// Reads Organizations
  /// </summary>
  public async Task<CollectionResult<OrganizationModel>> GetOrganizationsAsync(PagingFilter pagingFilter,
    CancellationToken ct)
  {
    ct.ThrowIfCancellationRequested();

    string url = $"{this.ApiVersionPrefix}/Organizations";
    this.Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

    // Only paging arguments are sent. This list has no filter and no throwExceptions override.
    var request = (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct))
      .WithCancellationToken(ct)
      .WithArguments(pagingFilter);

    var listResult = await request.As<CollectionResult<OrganizationModel>>();
    return listResult;
  }

  /// <summary>
  /// Reads a Organization
  /// </summary>
  public async Task<OrganizationModel> GetOrganizationAsync(string organizationId,
    CancellationToken ct)
  {
    ct.ThrowIfCancellationRequested();

    // The id is escaped so reserved characters cannot change the route.
    string url = $"{this.ApiVersionPrefix}/Organizations/{Uri.EscapeDataString(organizationId)}";
    this.Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

    var request = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct);
    request = request
        .WithCancellationToken(ct);

    var result = await request.As<OrganizationModel>();
    return result;
  }

  /// <summary>
  /// Reads a Organization
  /// </summary>
  public async Task<OrganizationModel> GetOrganizationByCodeAsync(string organizationCode,
    CancellationToken ct)
  {
    ct.ThrowIfCancellationRequested();

    // The byCode segment keeps lookup by code apart from lookup by id. A code such as "HR Dept" is
    // sent as "HR%20Dept".
    string url = $"{this.ApiVersionPrefix}/Organizations/byCode/{Uri.EscapeDataString(organizationCode)}";
    this.Logger.LogDebug($"Retrieving data from {this.CombineUri(url)}");

    var request = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct);
    request = request
        .WithCancellationToken(ct);

    var result = await request.As<OrganizationModel>();
    return result;
  }

  ///<inheritdoc/>
  public async Task<CollectionResult<RightsObjectGroupModel>> GetAllRightsObjectGroupsAsync(PagingFilter pagingFilter, CancellationToken ct)
  {
    ct.ThrowIfCancellationRequested();

    string url = $"{this.ApiVersionPrefix}/rightsObjectGroups";
    this.Logger.LogDebug("Retrieving data from {Url}", this.CombineUri(url));

    // This follows the same pattern as the account lists: paging arguments as the query, and error
    // statuses returned instead of thrown.
    var request = (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct))
        .WithOptions(throwExceptions: false)
        .WithCancellationToken(ct)
        .WithArguments(pagingFilter);

    return await request.As<CollectionResult<RightsObjectGroupModel>>();
  }

  /// <summary>
  /// Create or Update a Role
  /// </summary>
  public async Task<RoleModel> SaveRoleAsync(RoleModelCreate model, CancellationToken ct)
  {
    ct.ThrowIfCancellationRequested();

    string url = $"{this.ApiVersionPrefix}/Roles";
    this.Logger.LogDebug($"Create or update data to {this.CombineUri(url)}");

    // The model is sent as the POST body. throwExceptions true makes a failed save surface as an
    // exception rather than as a partly read RoleModel.
    var request = (await this.AddAuthenticationAndHeaders(Client.PostAsync(url, model), ct))
      .WithOptions(throwExceptions: true)
      .WithCancellationToken(ct);

    var result = await request.As<RoleModel>();

    return result;
  }

}
