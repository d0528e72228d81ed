namespace ALTEVO.IdentityProvider.Connector;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Connector.Options;
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Contracts.Client;
using ALTEVO.IdentityProvider.Contracts.Filters;
using Microsoft.Extensions.Options;
using System;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.IdentityProvider.Connector.Extensions;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using ALTEVO.IdentityProvider.Contracts.User;
using ALTEVO.Core.Domain.Contracts;
using Pathoschild.Http.Client;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Extensions.Logging;
using ALTEVO.IdentityProvider.Contracts.MessageBroker;

/// <summary>
/// Partial class for interacting with client-related endpoints.
/// </summary>
public partial class IdentityProviderClient : SecuredApiClientBase<IdentityProviderClientOptions, IConnectorTokenProvider>, IIdentityProviderClient, IIdentityProviderClientClientsEndpoint, IIdentityProviderClientMessageBrokerEndpoint, IIdentityProviderClientUserEndpoint, IIdentityProviderClientTenantEndpoint
{
    /// <summary>
    /// Removes access to a specific tenant for a client.
    /// </summary>
    /// <param name="clientId">The client ID.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>True if access was removed, otherwise false.</returns>
    public async Task<bool> RemoveTenantAccessAsync(string clientId, CancellationToken ct = default)
    {
        // IsNullOrEmpty treats an empty ID like a null one, because an empty segment would turn
        // the route into a different path, such as "Clients//RemoveTenantAccess".
        if (string.IsNullOrEmpty(clientId)) throw new ArgumentNullException(nameof(clientId));
        ct.ThrowIfCancellationRequested();
        // The ID is escaped so that a slash, question mark or space in it stays inside one path
        // segment and cannot change which endpoint is called.
        string token = $"{this.ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}/RemoveTenantAccess";
        this.Logger.LogDebug($"Delete data from {this.CombineUri(token)}");
        // Authentication and headers are added after the verb and path are chosen, and this must
        // finish before the options and cancellation token are set on the builder it returns.
        var requestBuilder = await this.AddAuthenticationAndHeaders(this.Client.DeleteAsync(token), ct);
        // Passing false means a not-found response is not accepted here, unlike the lookup by ID.
        var request = requestBuilder.WithOptions(false).WithCancellationToken(ct);
        // Call the endpoint and process the response
        return await this.GetDeleteResultAsync(request, ct);
    }

    /// <summary>
    /// Grants access to a specific tenant for a client.
    /// </summary>
    /// <param name="clientId">The client ID.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>True if access was granted, otherwise false.</returns>
    public async Task<bool> GrantTenantAccessAsync(string clientId, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(clientId)) throw new ArgumentNullException(nameof(clientId));
        // Checking cancellation before the token and header work means nothing is logged or sent
        // once the caller has cancelled.
        ct.ThrowIfCancellationRequested();
        string token = $"{this.ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}/GrantTenantAccess";
        this.Logger.LogDebug($"Post data to {this.CombineUri(token)}");
        var requestBuilder = await this.AddAuthenticationAndHeaders(this.Client.PostAsync(token), ct);
        var request = requestBuilder.WithOptions(false).WithCancellationToken(ct);
        // Call the endpoint and process the response
        return await request.As<bool>();
    }

    /// <summary>
    /// Retrieves a client by its ID.
    /// </summary>
    /// <param name="clientId">The client ID.</param>
    /// <param name="acceptNotFound">Whether to accept a not found response.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>The client model.</returns>
    public async Task<ClientModel?> GetClientByIdAsync(string clientId, bool acceptNotFound = false, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(clientId)) throw new ArgumentNullException(nameof(clientId));
        ct.ThrowIfCancellationRequested();
        string token = $"{this.ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}";
        this.Logger.LogDebug($"Get data from {this.CombineUri(token)}");
        var requestBuilder = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(token), ct);
        // acceptNotFound is passed both to the request options and to the result reader, so a
        // not-found response can yield null instead of failing; keep the two values the same.
        var request = requestBuilder.WithOptions(acceptNotFound).WithCancellationToken(ct);
        // Call the endpoint and process the response
        return await this.GetSingleResultAsync<ClientModel>(request, acceptNotFound, ct);
    }

    /// <summary>
    /// Creates or updates a client.
    /// </summary>
    /// <param name="model">The client creation or update model.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>The client creation result.</returns>
    public async Task<ClientModelCreateResult> AddOrUpdateClientAsync(ClientModelCreate model, CancellationToken ct = default)
    {
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();
        string token = $"{this.ApiVersionPrefix}/Clients";
        this.Logger.LogDebug($"Create or update data to {this.CombineUri(token)}");
        // The same POST both creates and updates, and the service decides which by the model's
        // content, so calling it again with the same model must give the same client.
        var requestBuilder = await this.AddAuthenticationAndHeaders(this.Client.PostAsync(token, model), ct);
        var request = requestBuilder.WithOptions(false).WithCancellationToken(ct);
        // Call the endpoint and process the response
        return await request.As<ClientModelCreateResult>();
    }

    /// <summary>
    /// Retrieves all clients based on filters.
    /// </summary>
    /// <param name="clientFilter">The client filter.</param>
    /// <param name="pagingFilter">The paging filter.</param>
    /// <param name="baseEntityFilter">The base entity filter.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>The client collection result.</returns>
    public async Task<CollectionResult<ClientModelSummary>> GetClientsAsync(ClientFilter? clientFilter = null, PagingFilter? pagingFilter = null, BaseEntityFilter? baseEntityFilter = null, CancellationToken ct = default)
    {
        // Unlike the other calls there is nothing to validate here, because every filter may be
        // null.
        ct.ThrowIfCancellationRequested();
        string token = $"{this.ApiVersionPrefix}/Clients";
        this.Logger.LogDebug($"Retrieve data from {this.CombineUri(token)}");
        var requestBuilder = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(token), ct);
        var request = requestBuilder.WithOptions(false).WithCancellationToken(ct);
        // pass filters
        request = request.WithArguments(clientFilter);
        // Each WithArguments call adds the properties of one filter as query arguments; a null
        // filter is passed in the same way as a filled one, so all three filters are optional and
        // may be combined.
        request = request.WithArguments(pagingFilter);
        request = request.WithArguments(baseEntityFilter);
        // Call the endpoint and process the response
        return await request.As<CollectionResult<ClientModelSummary>>();
    }

    /// <summary>
    /// Resets the client secret.
    /// </summary>
    /// <param name="clientId">The client ID.</param>
    /// <param name="model">The client reset model.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>The result of the reset operation.</returns>
    public async Task<ClientModelCreateResult> ResetClientSecretAsync(string clientId, ClientModelReset model, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(clientId)) throw new ArgumentNullException(nameof(clientId));
        // The client ID and the model are checked separately so that the exception names the
        // argument that is actually missing.
        if (model is null) throw new ArgumentNullException(nameof(model));
        ct.ThrowIfCancellationRequested();
        string token = $"{this.ApiVersionPrefix}/Clients/{Uri.EscapeDataString(clientId)}/ResetSecret";
        this.Logger.LogDebug($"Reset client secret to {this.CombineUri(token)}");
        var requestBuilder = await this.AddAuthenticationAndHeaders(this.Client.PostAsync(token, model), ct);
        var request = requestBuilder.WithOptions(false).WithCancellationToken(ct);
        // Call the endpoint and process the response
        return await request.As<ClientModelCreateResult>();
    }

    /// <summary>
    /// Creates or updates a message broker management user.
    /// </summary>
    /// <param name="userName">The message broker management user name.</param>
    /// <param name="ct">Cancellation token.</param>
    /// <returns>The message broker management user creation result.</returns>
    public async Task<MessageBrokerManagementUserModelCreateResult> AddOrUpdateMessageBrokerManagementUserAsync(string userName, CancellationToken ct = default)
    {
        // The user name goes into the path, not the body, so it is escaped like the client IDs,
        // and an empty name is rejected.
        if (string.IsNullOrEmpty(userName)) throw new ArgumentNullException(nameof(userName));
        ct.ThrowIfCancellationRequested();
        string token = $"{this.ApiVersionPrefix}/MessageBroker/{Uri.EscapeDataString(userName)}";
        this.Logger.LogDebug($"Create or update data to {this.CombineUri(token)}");
        var requestBuilder = await this.AddAuthenticationAndHeaders(this.Client.PostAsync(token), ct);
        var request = requestBuilder.WithOptions(false).WithCancellationToken(ct);
        // Call the endpoint and process the response
        return await request.As<MessageBrokerManagementUserModelCreateResult>();
    }
}
