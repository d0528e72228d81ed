/*
 * Sends authenticated HTTP calls to an identity provider API to register clients, trigger welcome
 * notifications, list users and manage tenants. Each method builds a relative path from a version
 * prefix. It passes the request started on Client through AddAuthenticationAndHeaders, then sets
 * error handling and the cancellation token before reading the response. Caller-supplied ids are
 * escaped with Uri.EscapeDataString so they stay single path segments. The methods share only the
 * inherited Client, Logger and prefix members and need no order of calls.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Connector.Options;
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Contracts.Client;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using System;

namespace ALTEVO.IdentityProvider.Connector
{
    public partial class IdentityProviderClient : SecuredApiClientBase<IdentityProviderClientOptions, IConnectorTokenProvider>, IIdentityProviderClient, IIdentityProviderClientClientsEndpoint,
        IIdentityProviderClientMessageBrokerEndpoint, IIdentityProviderClientUserEndpoint, IIdentityProviderClientTenantEndpoint
    {
        
        #region Clients

        /// <inheritdoc cref="IIdentityProviderClientClientsEndpoint.RegisterAsync"/>
        public async Task<ClientModelCreateResult> RegisterAsync(ClientModelCreate model, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            var endpoint = ApiVersionPrefix + "/Clients";

            Logger.LogDebug($"Create or update data to {CombineUri(endpoint)}");

            // The POST is started by Client.PostAsync and awaited only after
            // AddAuthenticationAndHeaders has wrapped it. With ignoreHttpErrors false, an error
            // status raises an exception from the HTTP client instead of being parsed as a
            // ClientModelCreateResult.
            var request = await this.AddAuthenticationAndHeaders(Client.PostAsync(endpoint, model), ct);
            return await request
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct)
                .As<ClientModelCreateResult>()
                ;
        }

        #endregion
        #region MessageBroker

        /// <inheritdoc cref="IIdentityProviderClientMessageBrokerEndpoint.SendWelcomeNotificationAsync"/>
        public async Task SendWelcomeNotificationAsync(string userId, SendWelcomeNotificationModel model, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // Escaping keeps an id such as "a/b" as the single segment "a%2Fb" rather than adding
            // a path level.
            var endpoint = $"{ApiVersionPrefix}/Users/{Uri.EscapeDataString(userId)}/SendWelcomeNotification";

            var request = await this.AddAuthenticationAndHeaders(Client.PostAsync(endpoint, model), ct);
            // Unlike the other calls, the result is read as the raw response message and its
            // status is checked explicitly below. Any non-2xx status then throws.
            var response = await request
                .WithCancellationToken(ct)
                .AsMessage();

            response.EnsureSuccessStatusCode();
        }

        #endregion
        #region Users

        /// <inheritdoc cref="IIdentityProviderClientUserEndpoint.GetUsersAsync"/>
        public async Task<CollectionResult<IdentityUserModelSummary>> GetUsersAsync(UserFilter userFilter, PagingFilter pagingFilter, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var endpoint = ApiVersionPrefix + "/Users";

            Logger.LogDebug($"Retrieve data from {CombineUri(endpoint)}");

            var request = await this.AddAuthenticationAndHeaders (Client.GetAsync(endpoint), ct);
            request = request
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct);

            // With a null filter no user criteria are sent. Otherwise all five properties go out
            // under fixed query names.
            if (userFilter is not null)
            {
                request = request.WithArgument("UserName", userFilter.UserName);
                request = request.WithArgument("Email", userFilter.Email);
                request = request.WithArgument("FirstName", userFilter.FirstName);
                request = request.WithArgument("LastName", userFilter.LastName);
                request = request.WithArgument("PersonId", userFilter.PersonId);
            }
            // Paging is independent of the user filter; for example, Offset 20 and Limit 10 ask
            // for the third page of ten.
            if (pagingFilter is not null)
            {
                request = request.WithArgument("Offset", pagingFilter.Offset);
                request = request.WithArgument("Limit", pagingFilter.Limit);
            }

            return await request.As<CollectionResult<IdentityUserModelSummary>>();
        }

        #endregion

        #region Tenants
        /// <summary>
        /// Sends a PUT with no body and discards the response. An error status throws because HTTP
        /// errors are not ignored, so the method returns true only when the call succeeded.
        /// </summary>
        public async Task<bool> ReleaseAsync(string tenantId, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // Create the request target endpoint path string
            var endpoint = $"{ApiVersionPrefix}/Tenants/{Uri.EscapeDataString(tenantId)}/release";

            Logger.LogDebug($"Release request to {CombineUri(endpoint)}");

            // Initiate the HTTP request asynchronously
            // it includes the necessary authentication credentials or headers
            var request = await AddAuthenticationAndHeaders(Client.PutAsync(endpoint), ct);
            // Send HTTP request using the prepared request object and pass the cancellation token
            await request
            .WithOptions(ignoreHttpErrors: false)
            .WithCancellationToken(ct).AsResponse();

            // Reached only after a successful response, since any failure has already thrown.
            return true;
        }
        public async Task<TenantModel2> UpdateTenantAsync(string tenantId, TenantModel2 model, CancellationToken ct = default)
        {
            // An empty tenantId is rejected with ArgumentNullException just like null. These
            // checks run before the cancellation check, so bad arguments are reported even for a
            // cancelled token.
            if (string.IsNullOrEmpty(tenantId)) throw new ArgumentNullException(nameof(tenantId));
            if (model is null) throw new ArgumentNullException(nameof(model));

            ct.ThrowIfCancellationRequested();

            // This call uses ApiVersion2Prefix; the other calls use ApiVersionPrefix.
            var endpoint = $"{ApiVersion2Prefix}/Tenants/{Uri.EscapeDataString(tenantId)}";

            Logger.LogDebug($"Update data {CombineUri(endpoint)}");

            var request = await this.AddAuthenticationAndHeaders(Client.PutAsync(endpoint, model), ct);

            var response = await request
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct)
                .As<TenantModel2>()
                ;

            return response;
        }

        public async Task<CollectionResult<TenantModel2>> GetTenantsAsync(TenantFilter tenantFilter, bool includeCurrentTenant, CancellationToken ct = default)
        {
            // There is no up-front cancellation check here; the token only travels with the
            // request.
            var endpoint = ApiVersionPrefix + "/Tenants/childTenants";

            Logger.LogInformation($"Get data from service {CombineUri(endpoint)}");

            var request = await this.AddAuthenticationAndHeaders(Client.GetAsync(endpoint), ct);

            // includeCurrentTenant is always sent, whether true or false.
            request = request
                .WithArgument("includeCurrentTenant", includeCurrentTenant)
                .WithCancellationToken(ct);

            if (tenantFilter is not null)
            {
                // Passes the filter object itself, so its properties become query arguments rather
                // than names listed one by one.
                request = request.WithArguments(tenantFilter);
            }

            // No WithOptions call is made here, so how error statuses are handled follows the
            // client's configured defaults.
            return await request
                .As<CollectionResult<TenantModel2>>()
                ;
        }
        #endregion
    }
}
