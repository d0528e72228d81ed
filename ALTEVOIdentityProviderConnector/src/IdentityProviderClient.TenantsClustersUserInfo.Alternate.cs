/*
 * Issues authenticated GET requests to the identity provider's tenant and user-info routes and
 * deserializes the replies into contract models. Every method follows the same path: it builds a
 * relative URL from a version prefix, logs the combined address, and awaits
 * AddAuthenticationAndHeaders on the request. Only then does it attach cancellation and query
 * arguments and read the body. The tenant methods come in pairs that hit the same route but read
 * the reply into different model types.
 */
using System;
using System.Collections.Generic;
using System.Net;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Connector.Options;
using ALTEVO.IdentityProvider.Contracts.ClientGroup;
using ALTEVO.IdentityProvider.Contracts.Clients;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.MessageBroker;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using ALTEVO.IdentityProvider.Contracts.User;
using ALTEVO.IdentityProvider.Contracts.UserInfo;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityProvider.Connector
{
    public partial class IdentityProviderClient : SecuredApiClientBase<IdentityProviderClientOptions, IConnectorTokenProvider>, IIdentityProviderClient, IIdentityProviderClientClientsEndpoint, IIdentityProviderClientMessageBrokerEndpoint, IIdentityProviderClientUserEndpoint, IIdentityProviderClientTenantEndpoint

    {
        /// <summary>
        /// The includeCurrentTenant flag is always sent as a query argument, whatever the filter
        /// holds.
        /// </summary>
        public async Task<CollectionResult<TenantModel>> ListChildTenantsAsync(TenantFilter tenantFilter, bool includeCurrentTenant, CancellationToken ct)
        {
            var url = $"{ApiVersionPrefix}/Tenants/childTenants";
            Logger.LogInformation( $"Get data from service {CombineUri(url)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithArgument("includeCurrentTenant", includeCurrentTenant)
                .WithCancellationToken(ct);

            // With a null filter, includeCurrentTenant is the only query argument the request
            // carries.
            if (tenantFilter != null)
            {
                request = request.WithArguments(tenantFilter);
            }

            var usertest = await request.As<CollectionResult<TenantModel>>();


            return usertest;
        }

        /// <summary>
        /// This uses the same route as GetTenantWithoutCluster, but deserializes the reply into
        /// TenantModel2 instead of TenantModel.
        /// </summary>
        public async Task<TenantModel2> GetTenantWithCluster(string tenantId, CancellationToken ct)
        {
            var url = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}";
            Logger.LogInformation($"Get data from service {CombineUri(url)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithCancellationToken(ct);

            var usertest = await request.As<TenantModel2>();

            return usertest;
        }

        public async Task<TenantModel> GetTenantWithoutCluster(string tenantId, CancellationToken ct)
        {
            var url = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}";
            Logger.LogInformation($"Get data from service {CombineUri(url)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithCancellationToken(ct);

            var usertest = await request.As<TenantModel>();

            return usertest;
        }

        /// <summary>
        /// As an explicit interface implementation, this can only be called through
        /// IIdentityProviderClientTenantEndpoint. It targets the ApiVersion2Prefix route, while
        /// GetTenantsWithoutClusters uses ApiVersionPrefix.
        /// </summary>
        async Task<ICollection<TenantModel2>> IIdentityProviderClientTenantEndpoint.GetTenants(PagingFilter pagingFilter, CancellationToken ct)
        {
            var url = $"{ApiVersion2Prefix}/Tenants";
            Logger.LogInformation($"Get data from {CombineUri(url)}");

            // WithArguments turns the paging filter's properties into query-string arguments.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithCancellationToken(ct)
                .WithArguments(pagingFilter);

            var list = await request.As<CollectionResult<TenantModel2>>();
            // Only Items is returned, so any other data carried by the CollectionResult wrapper is
            // not passed on to the caller.
            var retList = list.Items;

            return retList;
        }

        async Task<ICollection<TenantModel>> IIdentityProviderClientTenantEndpoint.GetTenantsWithoutClusters(PagingFilter pagingFilter, CancellationToken ct)
        {
            var url = $"{ApiVersionPrefix}/Tenants";
            Logger.LogInformation($"Get data from {CombineUri(url)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithCancellationToken(ct)
                .WithArguments(pagingFilter);

            var list = await request.As<CollectionResult<TenantModel>>();
            var retList = list.Items;

            return retList;
        }


        public async Task<UserInfoModel> GetUserInfoFromUserIdentifier(string userIdentifier, bool acceptNotFound, CancellationToken ct)
        {
            // The identifier goes through EncodeSlashAsHtmlEncodeString first, and
            // EscapeDataString then escapes the result so it fits in the single path segment after
            // Users/Info.
            var encodedUserIdentifier = Uri.EscapeDataString(EncodeSlashAsHtmlEncodeString(userIdentifier));

            var url = $"{ApiVersionPrefix}/Users/Info/{encodedUserIdentifier}";
            Logger.LogInformation($"Get data from service {CombineUri(url)}");
            
            // Passing acceptNotFound to WithOptions sets the client's ignore-HTTP-errors option.
            // When it is true, no failing status throws here, so the code can inspect the status
            // below. When it is false, the client's error handling applies as usual.
            var resp = await (await AddAuthenticationAndHeaders(Client.GetAsync(url), ct))
                .WithOptions(acceptNotFound)
                .WithCancellationToken(ct)
                .AsResponse();
                

            // Null is returned only when the caller opted in with acceptNotFound; any other
            // failing status, including 404 without the opt-in, throws.
            if (resp.Status == HttpStatusCode.NotFound && acceptNotFound)
            {
                Logger.LogDebug($"User with user identifier '{userIdentifier}' not found. As expected call method with paramter '{nameof(acceptNotFound)}' to false");
                return null;
            }
            // When acceptNotFound is true, errors were not raised by the client, so a status such
            // as 403 or 500 reaches this line and throws here rather than being deserialized as a
            // UserInfoModel.
            resp.Message.EnsureSuccessStatusCode();
            return await resp.As<UserInfoModel>();
        }
    }
}
