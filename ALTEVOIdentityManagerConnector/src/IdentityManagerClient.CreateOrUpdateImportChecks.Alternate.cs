/*
 * Calls an identity management HTTP API to create or update account roles, external management
 * account persons and roles, to check whether built-in role, role authorization and rights object
 * definitions match a given version, and to mark an execution plan item as failed. Each call
 * builds a path from ApiVersionPrefix and logs the combined URI. It then awaits authentication on
 * the fluent request from Client before adding options, arguments or headers and sending it. The
 * three checks share one pattern: the version goes out as an If-None-Match entity tag, and the
 * result is true only on a 304 response.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using Microsoft.Net.Http.Headers;
using Pathoschild.Http.Client;
using System.Net.Http.Headers;
using EntityTagHeaderValue = System.Net.Http.Headers.EntityTagHeaderValue;

namespace ALTEVO.IdentityManager.Connector
{
    public partial class IdentityManagerClient : SecuredApiClientBase<IdentityManagerClientOptions, IConnectorTokenProvider>, IIdentityManagerClient, IIdentityManagerClientApplicationsEndpoint, IIdentityManagerClientAuthorizationEndpoint, IIdentityManagerClientRightsObjectGroupsEndpoint, IIdentityManagerClientLicensesEndpoint, IIdentityManagerClientAccountEndpoint, IIdentityManagerClientProcessEndpoint, IIdentityManagerClientRightsObjectGroupOptionsEndpoint, IIdentityManagerClientRolesEndpoint, IIdentityManagerClientTenantRequestsEndpoint
    {
		/// <summary>
		/// Posts the model to /AccountRoles and deserializes the reply as AccountRoleModel. Because
		/// ignoreHttpErrors is false, an error status makes the awaited call fail instead of
		/// returning a model.
		/// </summary>
		public async Task<AccountRoleModel> CreateOrUpdateAccountRole(AccountRoleModelCreate model, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var uri = ApiVersionPrefix + "/AccountRoles";
            this.Logger.LogDebug($"Create or update data to {CombineUri(uri)}");

            // Authentication is applied before the options and cancellation token are chained, and
            // it is awaited with the same token.
            var request = await this.AddAuthenticationAndHeaders(this.Client.PostAsync<AccountRoleModelCreate>(uri, model), ct);
            var response = request.WithOptions(ignoreHttpErrors: false).WithCancellationToken(ct).As<AccountRoleModel>();

            return await response;
        }

		/// <summary>
		/// Same flow as CreateOrUpdateAccountRole, posting to /ExternalManagementAccountPerson and
		/// reading an ExternalManagementAccountPersonModel.
		/// </summary>
		public async Task<ExternalManagementAccountPersonModel> CreateOrUpdateExternalManagementAccountPerson(ExternalManagementAccountPersonCreateOrUpdate model, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var uri = ApiVersionPrefix + "/ExternalManagementAccountPerson";
            this.Logger.LogDebug($"Create or update data to {CombineUri(uri)}");

            var request = await this.AddAuthenticationAndHeaders(this.Client.PostAsync<ExternalManagementAccountPersonCreateOrUpdate>(uri, model), ct);
            var response = request.WithOptions(ignoreHttpErrors: false).WithCancellationToken(ct).As<ExternalManagementAccountPersonModel>();

            return await response;
        }

		/// <summary>
		/// Posts to /Roles. Unlike the two methods above, it sets no WithOptions call, so error
		/// handling follows the client's default setting.
		/// </summary>
		public async Task<RoleModel> CreateOrUpdateRole(RoleModelCreate model, CancellationToken ct = default)
        {
            ct.ThrowIfCancellationRequested();

            var uri = ApiVersionPrefix + "/Roles";
            this.Logger.LogDebug($"Create or update data to {CombineUri(uri)}");

            var request = await this.AddAuthenticationAndHeaders(this.Client.PostAsync<RoleModelCreate>(uri, model), ct);
            var response = request.WithCancellationToken(ct).As<RoleModel>();

            return await response;
        }

		/// <summary>
		/// Sends a GET with applicationCode and featureCode as query arguments and the version as
		/// an entity tag. A 304 Not Modified answer returns true.
		/// </summary>
		public async Task<bool> CheckRolesImport(string? applicationCode, string featureCode, string version, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var uri = ApiVersionPrefix + "/Process/CheckBuiltInRolesImport";
            this.Logger.LogInformation($"Check roles definition {CombineUri(uri)}");

            // The version is wrapped in double quotes because an entity tag must be a quoted
            // string. For example, version 1.4 is sent as If-None-Match: "1.4".
            var eTag = new EntityTagHeaderValue($"\"{version}\"");
            var request = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(uri), ct);
            // ignoreHttpErrors is true because only the status code is read. A 200, 404 or 500
            // answer therefore yields a response rather than a failure. The default retry policy
            // is attached before the call is sent.
            var response = request.WithArgument("applicationCode", applicationCode)
                .WithArgument("featureCode", featureCode)
                .WithHeader(HeaderNames.IfNoneMatch, eTag.ToString())
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy()
                .AsResponse();

            var result = await response;

            // Any status other than 304 returns false, including a success with a body and an
            // error that remains after the retries.
            return result.Status == System.Net.HttpStatusCode.NotModified;
        }

		/// <summary>
		/// Same check as CheckRolesImport, sent to /Process/CheckBuiltInRoleAuthorizationsImport.
		/// </summary>
		public async Task<bool> CheckRoleAuthorizationsImport(string? applicationCode, string featureCode, string version, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var uri = ApiVersionPrefix + "/Process/CheckBuiltInRoleAuthorizationsImport";
            this.Logger.LogInformation($"Check role authorization definition {CombineUri(uri)}");

            var eTag = new EntityTagHeaderValue($"\"{version}\"");
            var request = await this.AddAuthenticationAndHeaders(this.Client.GetAsync(uri), ct);
            var response = request.WithArgument("applicationCode", applicationCode)
                .WithArgument("featureCode", featureCode)
                .WithHeader(HeaderNames.IfNoneMatch, eTag.ToString())
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy()
                .AsResponse();

            var result = await response;

            return result.Status == System.Net.HttpStatusCode.NotModified;
        }

		/// <summary>
		/// Same check again, sent to /Process/CheckBuiltInRightObjectsImport.
		/// </summary>
		public async Task<bool> CheckRightObjectsImport(string? applicationCode, string featureCode, string version, CancellationToken ct)
        {
            ct.ThrowIfCancellationRequested();

            var uri = ApiVersionPrefix + "/Process/CheckBuiltInRightObjectsImport";
            this.Logger.LogInformation($"Check rights object definition {CombineUri(uri)}");

            var eTag = new EntityTagHeaderValue($"\"{version}\"");
            var request = await this.AddAuthentication(this.Client.GetAsync(uri), ct);
            var response = request.WithArgument("applicationCode", applicationCode)
                .WithArgument("featureCode", featureCode)
                .WithHeader(HeaderNames.IfNoneMatch, eTag.ToString())
                .WithOptions(ignoreHttpErrors: true)
                .WithCancellationToken(ct)
                .AddDefaultRetryPolicy()
                .AsResponse();

            var result = await response;

            return result.Status == System.Net.HttpStatusCode.NotModified;
        }

		/// <summary>
		/// Reports a failed execution plan item by sending a PATCH that carries the exception's
		/// details. The result is the response's success flag, not a body.
		/// </summary>
		public async Task<bool> UpdateExecutionPlan(string id, string planItemCode, Exception ex, CancellationToken ct = default)
        {
            // A null or empty id both raise ArgumentNullException, and this check runs before the
            // cancellation check.
            if (string.IsNullOrEmpty(id))
                throw new ArgumentNullException(nameof(id));

            ct.ThrowIfCancellationRequested();

            // Both path segments are escaped so each stays a single segment. For example, an id of
            // a/b becomes a%2Fb.
            var uri = ApiVersionPrefix + $"/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";
            this.Logger.LogDebug($"Update item status to {CombineUri(uri)}");

            // The status is always ErrorOccur. ExceptionDetailMessage holds ex.ToString(), which
            // includes the stack trace and any inner exceptions.
            var model = new TenantRequestExecuteItemModelUpdate
            {
                Status = TenantRequestStatus.ErrorOccur,
                ExceptionMessage = ex.Message,
                ExceptionDetailMessage = ex.ToString()
            };

            var request = await this.AddAuthenticationAndHeaders(this.Client.PatchAsync<TenantRequestExecuteItemModelUpdate>(uri, model), ct);
            var response = request.WithCancellationToken(ct).AsResponse();

            var result = await response;

            return result.IsSuccessStatusCode;
        }
	}
}
