/*
 * Calls the identity manager's account, application and authorization endpoints over HTTP for this
 * partial client class. Every method follows the same path: check the token, build a resource
 * under ApiVersionPrefix, log the combined URI, attach authentication and headers through
 * AddAuthenticationAndHeaders, set options and query arguments, then deserialize the body. The
 * endpoint-group properties all return this same instance, which is how callers reach the explicit
 * interface methods. Error handling differs by method: some let HTTP errors throw, some read the
 * raw response and turn failures into null or a denied result, and the Authorize methods wrap
 * failures in UnauthorizedAccessException except for 403.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Exceptions;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Filters;
using ALTEVO.IdentityManager.Contracts.Licenses;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System;
using System.Net;
using System.Net.Http;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Connector
{
    public partial class IdentityManagerClient
        : SecuredApiClientBase<
            IdentityManagerClientOptions,
            IConnectorTokenProvider>,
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
        /// Posts the role authorization definition as the request body. It is the one call in this
        /// file with AddDefaultRetryPolicy, and it logs at Information rather than Debug.
        /// </summary>
        public async Task<BuiltInRoleAuthorizationImportModel> ImportRoleAuthorizationDefinitionAsync(
            ApplicationRoleAuthorizationDefinition definition,
            CancellationToken ct = default)
        {
            // Checking before any logging or network work means an already-cancelled token throws
            // OperationCanceledException at once, and no authentication work is done.
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Process/ImportBuiltInRoleAuthorizations";
            Logger.LogInformation($"Update metadata of Role authorizations {CombineUri(resource)}");

            // AddAuthenticationAndHeaders is awaited first because it returns a task of the
            // request. The fluent options, cancellation and retry policy are then chained onto
            // that awaited request. With ignoreHttpErrors false, a non-success status makes the As
            // call below throw instead of returning.
            var request = (await AddAuthenticationAndHeaders(Client.PostAsync(resource, definition), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy();
            return await request.As<BuiltInRoleAuthorizationImportModel>();
        }

        /// <summary>
        /// Retrieves person accounts in flat form. The filter object's values are turned into
        /// query-string arguments by WithArguments.
        /// </summary>
        public async Task<CollectionResult<PersonAccountFlatModel>> GetPersonAccountsFlatAsync(
            PersonAccountFilter filter, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/PersonAccounts/flat";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct);
            // The filter is applied after the options and token, on the same request object; order
            // does not matter here because each fluent call only adds to the request.
            request = request.WithArguments(filter);
            return await request.As<CollectionResult<PersonAccountFlatModel>>();
        }

        /// <summary>
        /// Each endpoint-group property returns this. The explicit interface implementations below
        /// are therefore reached through these properties, for example
        /// client.Accounts.FindAccountByIdAsync, or through a cast to the interface.
        /// </summary>
        public IIdentityManagerClientAccountEndpoint Accounts => this;

        public IIdentityManagerClientApplicationsEndpoint Applications => this;

        public IIdentityManagerClientAuthorizationEndpoint Authorization => this;

        public IIdentityManagerClientRightsObjectGroupsEndpoint RightsObjectGroups => this;

        public IIdentityManagerClientRightsObjectGroupOptionsEndpoint RightsObjectGroupOptions => this;

        public IIdentityManagerClientLicensesEndpoint Licenses => this;

        public IIdentityManagerClientRolesEndpoint Roles => this;

        public IIdentityManagerClientProcessEndpoint Process => this;

        public IIdentityManagerClientTenantRequestsEndpoint TenantRequests => this;

        #region IIdentityManagerClientAccountEndpoint members

        /// <summary>
        /// Lenient lookup: returns null when the service answers 404 or 403, and treats both the
        /// same as a missing account. Any other non-success status throws.
        /// </summary>
        async Task<AccountModel> IIdentityManagerClientAccountEndpoint.FindAccountByIdAsync(
           string accountId,
           CancellationToken ct)
        {
            // An empty string is rejected as well as null, and both raise ArgumentNullException.
            if (string.IsNullOrEmpty(accountId))
                throw new ArgumentNullException(nameof(accountId));
            ct.ThrowIfCancellationRequested();
            // Escaping keeps the id inside one path segment; an id such as "a/b" is sent as
            // "a%2Fb", not as two segments.
            string resource = $"{ApiVersionPrefix}/Accounts/{Uri.EscapeDataString(accountId)}";
            Logger.LogDebug($"Get account-info from {CombineUri(resource)}");

            // ignoreHttpErrors is true so that AsResponse returns error responses instead of
            // throwing, which lets the switch below inspect the status.
            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct);
            var response = await request.AsResponse();
            switch (response.Status)
            {
                case HttpStatusCode.NotFound:
                case HttpStatusCode.Forbidden:
                    {
                        // A 403 is logged with the same "not found" text, so the log does not tell
                        // the two cases apart.
                        Logger.LogWarning($"Account '{accountId}' not found.");
                        return null;
                    }
                default:
                    // For every other status, EnsureSuccessStatusCode throws HttpRequestException
                    // when the status is not 2xx, for example 500. On success execution falls
                    // through to deserialization.
                    response.Message.EnsureSuccessStatusCode();
                    break;
            }

            // Reached only for success statuses, because both error branches above either return
            // or throw.
            var result = await response.As<AccountModel>();
            return result;
        }

        /// <summary>
        /// Strict counterpart of FindAccountByIdAsync for the same URL. No ignoreHttpErrors option
        /// is set and there is no status handling, so a 404 is not turned into null; behaviour on
        /// error statuses follows the client's configured defaults.
        /// </summary>
        async Task<AccountModel> IIdentityManagerClientAccountEndpoint.GetAccountByIdAsync(
            string accountId,
            CancellationToken ct)
        {
            if (string.IsNullOrEmpty(accountId))
                throw new ArgumentNullException(nameof(accountId));
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Accounts/{Uri.EscapeDataString(accountId)}";
            Logger.LogDebug($"Get account-info from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithCancellationToken(ct);
            var result = await request.As<AccountModel>();
            return result;
        }

        /// <summary>
        /// Returns one page of accounts. The paging filter is passed as query-string arguments. No
        /// ignoreHttpErrors option is set, so this also relies on the client's defaults for error
        /// statuses.
        /// </summary>
        async Task<CollectionResult<AccountModel>> IIdentityManagerClientAccountEndpoint.GetAccountsAsync(
            PagingFilter pagingFilter,
            CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Accounts";
            Logger.LogDebug($"Get accounts from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArguments(pagingFilter)
                .WithCancellationToken(ct);
            var result = await request.As<CollectionResult<AccountModel>>();
            return result;
        }

        #endregion

        #region IIdentityManagerClientApplicationsEndpoint members

        /// <summary>
        /// Lists applications page by page. Like the other application queries in this region, HTTP
        /// errors throw because ignoreHttpErrors is false.
        /// </summary>
        async Task<CollectionResult<ApplicationLicenseModel>> IIdentityManagerClientApplicationsEndpoint.GetAllAsync(
            PagingFilter pagingFilter,
            CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Applications";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithArguments(pagingFilter)
                .WithCancellationToken(ct);
            return await request.As<CollectionResult<ApplicationLicenseModel>>();
        }

        /// <summary>
        /// Both the paging filter and the license filter are added as query arguments, so their
        /// properties are merged into one query string on the same request.
        /// </summary>
        async Task<CollectionResult<ApplicationLicenseModelAggregatedByPackageCode>> IIdentityManagerClientApplicationsEndpoint.GetApplicationsAggregatedByPackageCodeAsync(
            PagingFilter pagingFilter,
            ApplicationLicenseFilter filter,
            CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Applications/AggregatedByPackageCode";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithArguments(pagingFilter)
                .WithArguments(filter)
                .WithCancellationToken(ct);
            return await request.As<CollectionResult<ApplicationLicenseModelAggregatedByPackageCode>>();
        }

        /// <summary>
        /// Same shape as GetAllAsync, but against the Recents resource.
        /// </summary>
        async Task<CollectionResult<ApplicationLicenseModel>> IIdentityManagerClientApplicationsEndpoint.GetRecentsAsync(PagingFilter pagingFilter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Applications/Recents";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithArguments(pagingFilter)
                .WithCancellationToken(ct);
            return await request.As<CollectionResult<ApplicationLicenseModel>>();
        }

        /// <summary>
        /// Same shape as GetAllAsync, but against the Favorites resource.
        /// </summary>
        async Task<CollectionResult<ApplicationLicenseModel>> IIdentityManagerClientApplicationsEndpoint.GetFavoritesAsync(PagingFilter pagingFilter, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Applications/Favorites";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithArguments(pagingFilter)
                .WithCancellationToken(ct);
            return await request.As<CollectionResult<ApplicationLicenseModel>>();
        }

        #endregion

        #region IIdentityManagerClientAuthorizationEndpoint members

        /// <summary>
        /// Returns the role codes as a collection of strings from the Roles/Code resource. Error
        /// statuses throw.
        /// </summary>
        async Task<CollectionResult<string>> IIdentityManagerClientAuthorizationEndpoint.GetRoles(CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Authorization/Roles/Code";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct);
            return await request.As<CollectionResult<string>>();
        }

        /// <summary>
        /// Non-throwing role check. Any status other than 200 OK, including 403, 404 and 5xx, gives
        /// a denied result instead of an exception. Transport failures are not caught and still
        /// propagate.
        /// </summary>
        async Task<AuthorizationResultModel> IIdentityManagerClientAuthorizationEndpoint.IsInRole(string roleCode, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Authorization/IsInRole";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            // The inner await yields the authenticated request, and the outer await sends it. The
            // role code travels as the "roleCode" query argument.
            var response = await (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("roleCode", roleCode)
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct)
                .AsResponse();
            if (response.Status == HttpStatusCode.OK)
            {
                return await response.As<AuthorizationResultModel>();
            }
            else
            {
                // Requirement stays null because a role check has no rights-object requirement.
                // The exception is created only to reuse its message as Reason and is never
                // thrown.
                return new AuthorizationResultModel
                {
                    AccessGranted = false,
                    Requirement = null,
                    Reason = new UnauthorizedAccessByRoleException(roleCode).Message
                };
            }
        }

        /// <summary>
        /// Goes through the Authorization property, which is this instance, so the tenant-owner
        /// check uses IsInRole's lenient handling with the built-in TenantOwner code.
        /// </summary>
        async Task<AuthorizationResultModel> IIdentityManagerClientAuthorizationEndpoint.IsTenantOwner(CancellationToken ct)
        {
            return await Authorization.IsInRole(BuiltInRoles.TenantOwner, ct);
        }

        /// <summary>
        /// Throwing role authorization: unlike IsInRole, failures surface as exceptions rather than
        /// a denied result. A 403 comes out as the original ApiException. Every other error status
        /// and any HttpRequestException is wrapped in UnauthorizedAccessException, with the cause
        /// kept as the inner exception.
        /// </summary>
        async Task<AuthorizationResultModel> IIdentityManagerClientAuthorizationEndpoint.AuthorizeByRole(string roleCode, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Authorization/AuthorizeByRole";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
                .WithArgument("roleCode", roleCode)
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct);
            try
            {
                return await request.As<AuthorizationResultModel>();
            }
            catch (ApiException apiex)
            {
                switch (apiex.Status)
                {
                    case HttpStatusCode.Forbidden:
                        {
                            // A bare throw rethrows the ApiException with its original stack
                            // trace, so callers can tell an explicit refusal (403) from a service
                            // failure.
                            throw;
                        }
                    default:
                        throw new UnauthorizedAccessException(
                            $"Identity manager service failed authorization with status {apiex.Status}. {apiex.Message}",
                            apiex);
                }
            }
            catch (HttpRequestException httpex)
            {
                // Network-level failures, such as an unreachable host, are reported as
                // authorization failures so that callers deny access instead of getting a
                // transport error.
                throw new UnauthorizedAccessException(
                    $"Identity manager service calling was failed. All authorized endpoints aren't accessible now. {httpex.Message}.",
                    httpex);
            }
        }

        /// <summary>
        /// Authorizes a permission on a rights object within an application. The codes and
        /// permission are sent in a POST body, and failures are mapped to exceptions in the same
        /// way as AuthorizeByRole.
        /// </summary>
        async Task<AuthorizationResultModel> IIdentityManagerClientAuthorizationEndpoint.Authorize(string applicationCode, string rightsObjectCode, Permission permission, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Authorization/Authorize";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            // The anonymous object's property names set the JSON field names. Note
            // RightObjectCode, without the "s" of the parameter name; the denied model below uses
            // the same name.
            var request = (await AddAuthenticationAndHeaders(
                Client.PostAsync(resource,
                    new
                    {
                        ApplicationCode = applicationCode,
                        RightObjectCode = rightsObjectCode,
                        Permission = permission
                    }), ct))
                .WithOptions(ignoreHttpErrors: false)
                .WithCancellationToken(ct);
            try
            {
                return await request.As<AuthorizationResultModel>();
            }
            catch (ApiException apiex)
            {
                switch (apiex.Status)
                {
                    case HttpStatusCode.Forbidden:
                        {
                            throw;
                        }
                    default:
                        throw new UnauthorizedAccessException(
                            $"Identity manager service failed authorization with status {apiex.Status}. {apiex.Message}",
                            apiex);
                }
            }
            catch (HttpRequestException httpex)
            {
                throw new UnauthorizedAccessException(
                    $"Identity manager service calling was failed. All authorized endpoints aren't accessible now. {httpex.Message}.",
                    httpex);
            }
        }

        /// <summary>
        /// Non-throwing counterpart of Authorize. It posts the same body but reads the raw
        /// response, so any non-200 status becomes a denied result. Transport exceptions are not
        /// caught.
        /// </summary>
        async Task<AuthorizationResultModel> IIdentityManagerClientAuthorizationEndpoint.IsPermissionValid(string applicationCode, string rightsObjectCode, Permission permission, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();
            string resource = $"{ApiVersionPrefix}/Authorization/IsPermissionValid";
            Logger.LogDebug($"Retrieving data from {CombineUri(resource)}");

            var response = await (await AddAuthenticationAndHeaders(
                Client.PostAsync(resource,
                    new
                    {
                        ApplicationCode = applicationCode,
                        RightObjectCode = rightsObjectCode,
                        Permission = permission
                    }), ct))
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct)
                .AsResponse();
            if (response.Status == HttpStatusCode.OK)
            {
                return await response.As<AuthorizationResultModel>();
            }
            else
            {
                // The denied result echoes the inputs as its Requirement. For example,
                // applicationCode "app", rightsObjectCode "obj" and some permission p yield
                // AccessGranted false and a Requirement holding "app", "obj" and p. Reason is the
                // message of an exception built from the same three values and never thrown.
                return new AuthorizationResultModel
                {
                    AccessGranted = false,
                    Requirement = new RightObjectAuthorizationRequirement
                    {
                        ApplicationCode = applicationCode,
                        RightObjectCode = rightsObjectCode,
                        Permission = permission
                    },
                    Reason = new UnauthorizedAccessByPermissionException(
                        permission,
                        rightsObjectCode,
                        applicationCode).Message
                };
            }
        }

        #endregion
    }
}
