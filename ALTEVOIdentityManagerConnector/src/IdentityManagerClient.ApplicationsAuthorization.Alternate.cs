/*
 * Calls the identity manager service over HTTP to read application favorites and recents, run
 * authorization checks and list role codes. Each method checks cancellation, builds a path under
 * the API version prefix, and logs the full URI at debug level. It then awaits
 * AddAuthenticationAndHeaders on the request, sets options and cancellation, and deserializes the
 * response. The two authorization methods convert failures to UnauthorizedAccessException, except
 * a Forbidden ApiException, which is rethrown unchanged.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Paging.Contracts;
using System.Net.Http.Headers;
using System.Net;
using System.Net.Http;
using System.Threading.Tasks;
using System.Threading;
using ALTEVO.IdentityManager.Contracts.Licenses;
using ALTEVO.IdentityManager.Contracts.ObjectGroups;
using ALTEVO.Core.Identity;
using ALTEVO.IdentityManager.Connector.Options;
using System;
using ALTEVO.IdentityManager.Contracts.Account;
using ALTEVO.IdentityManager.Contracts.Process;
using ALTEVO.IdentityManager.Contracts.RightsObjectOptions;
using ALTEVO.IdentityManager.Contracts.Roles;
using ALTEVO.IdentityManager.Contracts.TenantRequests;
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector
{
    public partial class IdentityManagerClient : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>,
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
        public async Task<CollectionResult<ApplicationLicenseModel>> GetFavoritesAsync(PagingFilter pagingFilter, CancellationToken ct = default)
        {
            // Throwing here, before the path is built or anything is sent, means an already
            // cancelled token never reaches the network.
            ct.ThrowIfCancellationRequested();

            var path = $"{this.ApiVersionPrefix}/Applications/Favorites";

            Logger.LogDebug($"Retrieving data from {this.CombineUri(path)}");

            // The inner await yields the request once authentication and headers are added.
            // WithOptions(false) turns off ignoring HTTP errors in the fluent client, so a
            // non-success status throws ApiException. WithArguments turns the paging filter's
            // properties into query string arguments.
            return await (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(path), ct))
                .WithOptions(false)
                .WithArguments(pagingFilter)
                .WithCancellationToken(ct)
                .As<CollectionResult<ApplicationLicenseModel>>();
        }

        public async Task<CollectionResult<ApplicationLicenseModel>> GetRecentAsync(PagingFilter pagingFilter, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            // Same call shape as GetFavoritesAsync, differing only in the path.
            var path = $"{this.ApiVersionPrefix}/Applications/Recents";

            Logger.LogDebug($"Retrieving data from {this.CombineUri(path)}");

            return await (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(path), ct))
                .WithOptions(false)
                .WithArguments(pagingFilter)
                .WithCancellationToken(ct)
                .As<CollectionResult<ApplicationLicenseModel>>();
        }

        public async Task<AuthorizationResultModel> AuthorizeAsync(string applicationCode, string rightsObjectCode, Permission permission, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var path = $"{this.ApiVersionPrefix}/Authorization/Authorize";
            Logger.LogDebug($"Retrieving data from {this.CombineUri(path)}");

            // The anonymous object is serialized as the POST body, so its property names become
            // the body's field names.
            var body = new
            {
                ApplicationCode = applicationCode,
                RightsObjectCode = rightsObjectCode,
                Permission = permission
            };

            // Only the request is built here. It is sent and read when As is awaited inside the
            // try, so send and read errors reach the catch blocks below.
            var response = (await this.AddAuthenticationAndHeaders(this.Client.PostAsync(path, body), ct))
                .WithOptions(false)
                .WithCancellationToken(ct);

            try
            {
                AuthorizationResultModel result = await response.As<AuthorizationResultModel>();
                return result;
            }
            catch (ApiException caught)
            {
                // Any error status except Forbidden is wrapped. For example, a 500 becomes an
                // UnauthorizedAccessException whose message includes the status and whose inner
                // exception is the original.
                if (caught.Status != HttpStatusCode.Forbidden)
                {
                    throw new UnauthorizedAccessException($"Identity manager service failed authorization with status {caught.Status}. {caught.Message}", caught);
                }
                else
                {
                    // A 403 is rethrown as the original ApiException with its stack intact, so
                    // callers can tell a denial apart from a service failure.
                    throw;
                }
            }
            catch (HttpRequestException e)
            {
                // HttpRequestException comes from the transport, for example a refused connection.
                // It is also reported as UnauthorizedAccessException, keeping the original as the
                // inner exception.
                throw new UnauthorizedAccessException("Identity manager service calling was failed. All authorized endpoints aren't accessible now. " + e.Message + ".", e);
            }
        }

        public async Task<AuthorizationResultModel> AuthorizeByRoleAsync(string roleCode, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var path = $"{this.ApiVersionPrefix}/Authorization/AuthorizeByRole";
            Logger.LogDebug($"Retrieving data from {this.CombineUri(path)}");

            // The role code goes out as the "roleCode" query argument on a GET, not in a body as
            // AuthorizeAsync does.
            var response = (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(path),
                ct))
                .WithArgument("roleCode", roleCode)
                .WithOptions(false)
                .WithCancellationToken(ct);
            // Error handling matches AuthorizeAsync, with Forbidden rethrown and other failures
            // wrapped.
            try
            {
                AuthorizationResultModel result = await response.As<AuthorizationResultModel>();
                return result;
            }
            catch (ApiException caught)
            {
                if (caught.Status != HttpStatusCode.Forbidden)
                {
                    throw new UnauthorizedAccessException($"Identity manager service failed authorization with status {caught.Status}. {caught.Message}", caught);
                }
                else
                {
                    throw;
                }
            }
            catch (HttpRequestException e)
            {
                throw new UnauthorizedAccessException("Identity manager service calling was failed. All authorized endpoints aren't accessible now. " + e.Message + ".", e);
            }
        }

        /// <summary>
        /// Takes no paging filter, so only what the service returns by default comes back. Errors
        /// are not wrapped here, so an error status surfaces as ApiException.
        /// </summary>
        public async Task<CollectionResult<string>> GetRolesAsync(CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var path = $"{this.ApiVersionPrefix}/Authorization/Roles/Code";

            Logger.LogDebug($"Retrieving data from {this.CombineUri(path)}");

            return await (await this.AddAuthenticationAndHeaders(this.Client.GetAsync(path), ct))
                .WithOptions(false)
                .WithCancellationToken(ct)
                .As<CollectionResult<string>>();
        }
    }
}
