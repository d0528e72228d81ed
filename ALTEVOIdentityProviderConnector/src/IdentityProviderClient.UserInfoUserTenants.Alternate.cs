/*
 * Implements the user-info and user-tenant lookups of the identity provider client, as one part of
 * a partial class. Each method checks for cancellation, builds a versioned relative URL and logs
 * it. The base class then adds authentication and headers to a fluent GET request, and the JSON
 * body is read into a contract model.
 */
namespace ALTEVO.IdentityProvider.Connector;

using System.Net;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.HealthChecks;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.HealthChecks;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Connector.Options;
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Contracts.Client;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.MessageBroker;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using ALTEVO.IdentityProvider.Contracts.UserInfo;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

public partial class IdentityProviderClient : SecuredApiClientBase<IdentityProviderClientOptions, IConnectorTokenProvider>, IIdentityProviderClient, IIdentityProviderClientClientsEndpoint, IIdentityProviderClientMessageBrokerEndpoint, IIdentityProviderClientUserEndpoint, IIdentityProviderClientTenantEndpoint
{
    #region Public methods

    public async Task<UserInfoModel> GetUserInfoAsync(string userIdentifier, bool acceptNotFound = false, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var url = $"{this.ApiVersionPrefix}/Users/ByIdentifier";
        this.Logger.LogInformation($"Get data from service {this.CombineUri(url)}");

        // The user identifier goes in the x-user-identifier header, not in the path, so the URL is
        // the same for every user.
        var req = (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct))
            .WithHeader("x-user-identifier", userIdentifier).WithCancellationToken(ct);
        // WithOptions(true) ignores HTTP errors, so a 404 can be read as a status and returned as
        // null. EnsureSuccessStatusCode still throws on any other failing status.
        if (acceptNotFound)
        {
            var response = await req.WithOptions(true).AsResponse();
            var result = response.Status;
            if (result == System.Net.HttpStatusCode.NotFound)
            {
                return null;
            }

            response.Message.EnsureSuccessStatusCode();
            var result2 = await response.As<UserInfoModel>();
            return result2;
        }

        // Here HTTP errors are left to the client's default handling, so a 404 is not turned into
        // null.
        return await req.As<UserInfoModel>();
    }

    public async Task<CollectionResult<UserTenantModel>> GetUserTenantsAsync(CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var url = $"{this.ApiVersionPrefix}/UserTenants";
        this.Logger.LogDebug($"Get data from endpoint {this.CombineUri(url)}");

        // WithOptions(false) keeps HTTP error handling on, so a failing status is not read as an
        // empty collection.
        return await (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(url), ct))
            .WithOptions(false)
            .WithCancellationToken(ct)
            .As<CollectionResult<UserTenantModel>>();
    }

    #endregion
}
