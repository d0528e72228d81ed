/*
 * Wraps the Identity Provider HTTP API in typed async methods built on Pathoschild's fluent HTTP
 * client. Every method follows the same path. It builds a relative resource from a version prefix
 * and logs the absolute URI via CombineUri. It then awaits AddAuthenticationAndHeaders on a
 * request from Client and chains any arguments, options and the cancellation token before reading
 * the result. The class serves as its own endpoint objects, so Clients, Users, Tenants and
 * MessageBroker all return this instance, and the explicit interface members are reached only
 * through those properties or an interface cast.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Connector.Options;
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Contracts.Client;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using ALTEVO.IdentityProvider.Contracts.UserInfo;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Net;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityProvider.Connector;

/// <summary>
/// The API client to communicate with the Identity Provider service.
/// Implements Core functionality, plus the methods from all endpoints.
/// </summary>
public partial class IdentityProviderClient : SecuredApiClientBase<IdentityProviderClientOptions, IConnectorTokenProvider>,
    IIdentityProviderClient,
    IIdentityProviderClientClientsEndpoint,
    IIdentityProviderClientMessageBrokerEndpoint,
    IIdentityProviderClientUserEndpoint,
    IIdentityProviderClientTenantEndpoint
{
    /// <inheritdoc />
    protected override string ApiVersionPrefix => "api/v1";

    /// <summary>
    /// The URI prefix of api v2.
    /// </summary>
    protected string ApiVersion2Prefix => "api/v2";

    /// <inheritdoc />
    public IdentityProviderClient(
        IOptions<IdentityProviderClientOptions> options,
        ILogger<IdentityProviderClient> logger,
        IConnectorTokenProvider tokenProvider,
        IEnumerable<IRequestHeaderProvider> headerProviders) : base(options.Value, logger, tokenProvider, headerProviders)
    {
    }

    /// <inheritdoc />
    public IdentityProviderClient(
        IdentityProviderClientOptions options,
        ILogger<IdentityProviderClient> logger,
        IConnectorTokenProvider tokenProvider,
        IEnumerable<IRequestHeaderProvider> headerProviders) : base(options, logger, tokenProvider, headerProviders)
    {
    }

    #region Properties

    /// <inheritdoc />
    /// <remarks>The endpoint itself.</remarks>
    public IIdentityProviderClientClientsEndpoint Clients => this;
    
    /// <inheritdoc />
    /// <remarks>The endpoint itself.</remarks>
    public IIdentityProviderClientMessageBrokerEndpoint MessageBroker => this;

    /// <inheritdoc />
    /// <remarks>The endpoint itself.</remarks>
    public IIdentityProviderClientUserEndpoint Users => this;

    /// <inheritdoc />
    /// <remarks>The endpoint itself.</remarks>
    public IIdentityProviderClientTenantEndpoint Tenants => this;

    #endregion

    #region IIdentityProviderClient members

    /// <inheritdoc/>
    /// <remarks>Uses api v1.</remarks>
    [Obsolete("Use GetTenants2Async instead.")]
    public async Task<ICollection<TenantModel>> GetTenantsAsync(PagingFilter pagingFilter, CancellationToken ct) {
        // CombineUri only feeds the log message; the request itself is created from the relative
        // resource.
        var resource = $"{ApiVersionPrefix}/Tenants";
        Logger.LogInformation("Get data from {Uri}", CombineUri(resource));

        // Attaching authentication and headers is asynchronous, so it is awaited first; the
        // cancellation token is then chained onto the request it returns.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

        // The paging filter's properties become query arguments, and only the Items of the
        // returned CollectionResult are handed back, so its other members are dropped.
        request = request.WithArguments(pagingFilter);
        var result = await request.As<CollectionResult<TenantModel>>();
        return result.Items;
    }

    /// <inheritdoc/>
    /// <remarks>Uses api v2.</remarks>
    public async Task<ICollection<TenantModel2>> GetTenants2Async(PagingFilter pagingFilter, CancellationToken ct) {
        // Same flow as GetTenantsAsync but against the v2 prefix, yielding TenantModel2 items.
        var resource = $"{ApiVersion2Prefix}/Tenants";
        Logger.LogInformation("Get data from {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

        request = request.WithArguments(pagingFilter);
        var result = await request.As<CollectionResult<TenantModel2>>();
        return result.Items;
    }

    /// <inheritdoc/>
    /// <remarks>Uses api v1.</remarks>
    [Obsolete("Use GetTenantById2Async instead.")]
    public async Task<TenantModel> GetTenantByIdAsync(string tenantId, CancellationToken ct) {
        // EscapeDataString keeps an id containing '/' or '?' inside a single path segment, e.g.
        // "a/b" becomes "a%2Fb".
        var resource = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}";
        Logger.LogInformation("Get data from service {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

        return await request.As<TenantModel>();
    }

    /// <inheritdoc/>
    /// <remarks>Uses api v1.</remarks>
    public async Task<TenantModel2> GetTenantById2Async(string tenantId, CancellationToken ct) {
        // Built on the v1 prefix like GetTenantByIdAsync; only the type the body is read into
        // differs.
        var resource = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}";
        Logger.LogInformation("Get data from service {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct)).WithCancellationToken(ct);

        return await request.As<TenantModel2>();
    }


    /// <inheritdoc/>
    /// <remarks>Uses api v1.</remarks>
    [Obsolete("Use GetChildTenants2Async instead.")]
    public async Task<CollectionResult<TenantModel>> GetChildTenantsAsync(TenantFilter tenantFilter, bool includeCurrentTenant, CancellationToken ct = default)
    {
        var resource = $"{ApiVersionPrefix}/Tenants/childTenants";

        Logger.LogInformation("Get data from service {Uri}", CombineUri(resource));

        // includeCurrentTenant is always sent, as true or false, whereas the filter below is
        // optional.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("includeCurrentTenant", includeCurrentTenant)
            .WithCancellationToken(ct);

        // A null filter is skipped instead of being passed to WithArguments, leaving
        // includeCurrentTenant as the only argument.
        if (tenantFilter != null)
        {
            request = request.WithArguments(tenantFilter);
        }
        // Unlike GetTenantsAsync, the whole CollectionResult is returned, not just its Items.
        var result = await request.As<CollectionResult<TenantModel>>();
        return result;
    }
    
    /// <inheritdoc/>
    /// <remarks>Uses api v1.</remarks>
    public async Task<CollectionResult<TenantModel2>> GetChildTenants2Async(TenantFilter tenantFilter, bool includeCurrentTenant, CancellationToken ct = default)
    {
        // Differs from GetChildTenantsAsync only in the TenantModel2 element type; the path stays
        // under the v1 prefix.
        var resource = $"{ApiVersionPrefix}/Tenants/childTenants";

        Logger.LogInformation("Get data from service {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithArgument("includeCurrentTenant", includeCurrentTenant)
            .WithCancellationToken(ct);

        if (tenantFilter != null)
        {
            request = request.WithArguments(tenantFilter);
        }
        var result = await request.As<CollectionResult<TenantModel2>>();
        return result;
    }

    /// <inheritdoc/>
    public async Task<UserInfoModel> GetUserInfoAsync(string userIdentifier, bool acceptNotFound = false,
        CancellationToken ct = default)
    {
        // Fails fast, before any token or header work, if the caller has already cancelled.
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Users/ByIdentifier";
        Logger.LogInformation("Get data from service {Uri}", CombineUri(resource));
        
        // The identifier travels in the x-user-identifier header rather than the path or query, so
        // it is not URI-escaped.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithHeader("x-user-identifier", userIdentifier)
            .WithCancellationToken(ct);

        // With acceptNotFound, HTTP errors are not thrown by the client so the status can be
        // inspected: 404 yields default, while any other error status is raised by
        // EnsureSuccessStatusCode as an HttpRequestException before the body is read.
        if (acceptNotFound)
        {
            request = request.WithOptions(ignoreHttpErrors: true);
            var response = await request.AsResponse();

            if (response.Status == HttpStatusCode.NotFound)
            {
                return default;
            }

            response.Message.EnsureSuccessStatusCode();
            var result = await response.As<UserInfoModel>();
            
            return result;
        }

        {
            // Without acceptNotFound, no status is inspected here, so a 404 is not turned into a
            // default result; the surrounding braces only scope this second variable named result.
            var result = await request.As<UserInfoModel>();
            return result;
        }
    }

    #endregion

    #region IIdentityProviderClientClientsEndpoint members

    /// <inheritdoc/>
    /// <remarks>Uses api v1.</remarks>
    [Obsolete("Use Clients.CreateClientAsync instead.")]
    public async Task<ClientModelCreateResult> CreateClientAsync(ClientModelCreate model,
                                                                 CancellationToken ct = default) {
        // Reached on the concrete type; calls through the Clients property land on the explicit
        // implementation below, which also rejects a null model.
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Clients";
        Logger.LogDebug("Create or update data to {Uri}", CombineUri(resource));

        // WithOptions(false) sets the ignoreHttpErrors option, the same one named in
        // GetUserInfoAsync, to false, so an error status is raised as an exception rather than
        // deserialized.
        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                          .WithOptions(false)
                          .WithCancellationToken(ct);

        return await request.As<ClientModelCreateResult>();
    }

    /// <inheritdoc/>
    /// <remarks>Uses api v1.</remarks>
    public async Task<CollectionResult<UserTenantModel>> GetUserTenantsAsync(CancellationToken ct = default) {
        // The request carries no body or query arguments; only what AddAuthenticationAndHeaders
        // attaches accompanies it.
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/UserTenants";
        Logger.LogDebug("Get data from endpoint {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithOptions(false)
                          .WithCancellationToken(ct);

        return await request.As<CollectionResult<UserTenantModel>>();
    }
    #endregion

    #region IIdentityProviderClientClientsEndpoint members

    /// <summary>
    /// Explicit implementation, callable only via the interface, e.g.
    /// client.Clients.CreateClientAsync(model). A null model is rejected before cancellation is
    /// checked or any request is built.
    /// </summary>
    async Task<ClientModelCreateResult> IIdentityProviderClientClientsEndpoint.CreateClientAsync(ClientModelCreate model, CancellationToken ct) {
        if (model == null) {
            throw new ArgumentNullException(nameof(model));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Clients";
        Logger.LogDebug("Create or update data to {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                          .WithOptions(false)
                          .WithCancellationToken(ct);

        return await request.As<ClientModelCreateResult>();
    }

    /// <summary>
    /// All three filters are flattened into query arguments on the same request; this works after
    /// options and token are set because each With call returns the request for further chaining.
    /// </summary>
    async Task<CollectionResult<ClientModelSummary>> IIdentityProviderClientClientsEndpoint.GetAllClients(ClientFilter clientFilter, PagingFilter pagingFilter,  BaseEntityFilter baseEntityFilter, CancellationToken ct) {
        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Clients";
        Logger.LogDebug("Retrieve data from {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithOptions(false)
                          .WithCancellationToken(ct);

        request = request.WithArguments(clientFilter);
        request = request.WithArguments(pagingFilter);
        request = request.WithArguments(baseEntityFilter);

        return await request.As<CollectionResult<ClientModelSummary>>();

    }

    /// <summary>
    /// IsNullOrEmpty means an empty id is rejected as well, still with ArgumentNullException.
    /// </summary>
    async Task<bool> IIdentityProviderClientClientsEndpoint.GrantTenantAccessToApiClientAsync(string clientId, CancellationToken ct) {
        if (string.IsNullOrEmpty(clientId)) {
            throw new ArgumentNullException(nameof(clientId));
        }

        ct.ThrowIfCancellationRequested();

        // A POST with no body to the GrantTenantAccess sub-resource; the response body is read
        // directly as a bool.
        var resource = $"{ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}/GrantTenantAccess";
        Logger.LogDebug("Post data to {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource), ct))
                          .WithOptions(false)
                          .WithCancellationToken(ct);

        return await request.As<bool>();
    }

    async Task<bool> IIdentityProviderClientClientsEndpoint.RemoveTenantAccessFromApiClientAsync(string clientId, CancellationToken ct) {
        if (string.IsNullOrEmpty(clientId)) {
            throw new ArgumentNullException(nameof(clientId));
        }

        ct.ThrowIfCancellationRequested();

        // Revocation uses DELETE on a sub-resource, and the base helper GetDeleteResultAsync
        // produces the returned bool instead of the body being read directly as in the grant call.
        var resource = $"{ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}/RemoveTenantAccess";
        Logger.LogDebug("Delete data from {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.DeleteAsync(resource), ct))
                          .WithOptions(false)
                          .WithCancellationToken(ct);

        return await GetDeleteResultAsync(request, ct);
    }

    async Task<ClientModel> IIdentityProviderClientClientsEndpoint.GetClientAsync(string clientId, bool acceptNotFound, CancellationToken ct) {
        if (string.IsNullOrEmpty(clientId)) {
            throw new ArgumentNullException(nameof(clientId));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}";
        Logger.LogDebug("Get data from {Uri}", CombineUri(resource));

        // Here ignoreHttpErrors follows acceptNotFound, so when it is true, error responses reach
        // GetSingleResultAsync, which gets the same flag to decide the result.
        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                          .WithOptions(acceptNotFound)
                          .WithCancellationToken(ct);

        return await GetSingleResultAsync<ClientModel>(request, acceptNotFound, ct);
    }

    /// <summary>
    /// Both the id and the reset model must be present. The model is posted as the body to the
    /// ResetSecret sub-resource, and the reply is read as ClientModelCreateResult, the type that
    /// creation also returns.
    /// </summary>
    async Task<ClientModelCreateResult> IIdentityProviderClientClientsEndpoint.ResetClientSecretAsync(string clientId, ClientModelReset model, CancellationToken ct) {
        if (string.IsNullOrEmpty(clientId)) {
            throw new ArgumentNullException(nameof(clientId));
        }

        if (model == null) {
            throw new ArgumentNullException(nameof(model));
        }

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}/ResetSecret";
        Logger.LogDebug("Reset client secret to {Uri}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, model), ct))
                          .WithOptions(false)
                          .WithCancellationToken(ct);

        return await request.As<ClientModelCreateResult>();
    }

    #endregion
}
