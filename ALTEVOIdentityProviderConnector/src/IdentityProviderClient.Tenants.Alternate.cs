/*
 * Wraps the identity provider's tenant HTTP endpoints: listing tenants with paging and optional
 * tenant filters, fetching one tenant, deleting one and starting its maintenance. Each method
 * checks cancellation, builds a relative URI under a version prefix, logs the combined URI at
 * debug level, then passes the request through AddAuthenticationAndHeaders before attaching
 * options, query arguments and the token. Every request is built with throwOnError set to false.
 * Results are read by deserializing the body, through GetSingleResultAsync, or by comparing the
 * response status.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.IdentityProvider.Connector.Options;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.Health;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using System;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.IdentityProvider.Contracts.IntegrationEvents;
using ALTEVO.IdentityProvider.Contracts.RequestHelpers;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Domain.Contracts;

namespace ALTEVO.IdentityProvider.Connector;

public partial class IdentityProviderClient : SecuredApiClientBase<IdentityProviderClientOptions, IConnectorTokenProvider>,
    IIdentityProviderClient, 
    IIdentityProviderClientClientsEndpoint, 
    IIdentityProviderClientMessageBrokerEndpoint,
    IIdentityProviderClientUserEndpoint,
    IIdentityProviderClientTenantEndpoint
{
    // Tenants
    public async Task<CollectionResult<TenantModel2>> GetTenants(TenantFilter tenantFilter, PagingFilter pagingFilter, CancellationToken ct)
    {
        // Cancellation is checked before any authentication or network work begins.
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersion2Prefix}/Tenants";

        Logger.LogDebug("Get data {Request}", CombineUri(uri));
        // Tenant filter and paging filter are both attached as arguments to the same GET request
        // on the collection path.
        var req = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
            .WithOptions(throwOnError: false)
            .WithArguments(tenantFilter)
            .WithArguments(pagingFilter)
            .WithCancellationToken(ct);

        var tenants = await req.As<CollectionResult<TenantModel2>>();
        return tenants;
    }

    public async Task<CollectionResult<TenantModel2>> GetTenants(PagingFilter pagingFilter, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersion2Prefix}/Tenants";

        Logger.LogDebug("Get data {Request}", CombineUri(uri));
        // Works like the filtered overload, but only the paging arguments are attached.
        var req = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
            .WithOptions(throwOnError: false)
            .WithArguments(pagingFilter)
            .WithCancellationToken(ct);

        var tenants = await req.As<CollectionResult<TenantModel2>>();
        return tenants;
    }

    public async Task<TenantModel2> GetTenant(string tenantId, bool acceptNotFound, BaseEntityFilter baseEntityFilter, CancellationToken ct)
    {
        // A null or empty id throws ArgumentNullException before the URI is built, so the request
        // never falls back to the collection path.
        if (string.IsNullOrEmpty(tenantId))
        {
            throw new ArgumentNullException(nameof(tenantId));
        }
        ct.ThrowIfCancellationRequested();

        // EscapeDataString keeps an id inside one path segment, so "a/b" becomes "a%2Fb" rather
        // than adding a level to the path.
        var uri = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}";

        Logger.LogDebug("Get data {Request}", CombineUri(uri));
        var req = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
            .WithOptions(throwOnError: false)
            .WithArguments(baseEntityFilter)
            .WithCancellationToken(ct); ;

        // acceptNotFound is handed to GetSingleResultAsync, which decides how a not-found response
        // is treated.
        var tenant = await GetSingleResultAsync<TenantModel2>(req, acceptNotFound, ct);
        return tenant;
    }

    public async Task<TenantModel2> GetTenant(string tenantId, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(tenantId))
        {
            throw new ArgumentNullException(nameof(tenantId));
        }
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}";

        Logger.LogDebug("Get data {Request}", CombineUri(uri));
        var req = (await AddAuthenticationAndHeaders(Client.GetAsync(uri), ct))
            .WithOptions(throwOnError: false)
            .WithCancellationToken(ct); ;

        // Unlike the overload with acceptNotFound, the body is deserialized directly, with no
        // separate not-found handling.
        var tenant = await req.As<TenantModel2>();
        return tenant;
    }

    public async Task<bool> DeleteTenant(string tenantId, CancellationToken ct)
    {
        ct.ThrowIfCancellationRequested();

        // This path uses ApiVersionPrefix, while the other tenant methods here use
        // ApiVersion2Prefix.
        var uri = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}";

        Logger.LogDebug("Create or update data to {Request}", CombineUri(uri));
        var req = (await AddAuthenticationAndHeaders(Client.DeleteAsync(uri), ct))
            .WithOptions(throwOnError: false)
            .WithCancellationToken(ct);
        var response = await req.AsResponse();

        // Only 204 No Content counts as success, so any other status, including 200 OK, returns
        // false.
        var result = response.Status == HttpStatusCode.NoContent;
        return result;
    }

    /// <summary>
    /// Maintenance tenant data
    /// </summary>
    public async Task<TenantModel2> TenantMaintenance(string tenantId, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(tenantId))
        {
            throw new ArgumentNullException(nameof(tenantId));
        }
        ct.ThrowIfCancellationRequested();

        var uri = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}/Maintenance";

        Logger.LogDebug("Maintenance tenant data {Request}", CombineUri(uri));
        // An empty anonymous object is posted as the body, so the tenant is identified only by the
        // id in the path.
        var req = (await AddAuthenticationAndHeaders(Client.PostAsync(uri, new { }), ct))
            .WithOptions(throwOnError: false)
            .WithCancellationToken(ct);
        var response = await req.As<TenantModel2>();

        return response;
    }
}
