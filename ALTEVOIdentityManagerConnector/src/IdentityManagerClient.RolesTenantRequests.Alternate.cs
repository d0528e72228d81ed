/*
 * Sends authenticated HTTP calls that read a role by its code, read a tenant request by id, and
 * patch the status of one item in a tenant request's execution plan. Each method first checks for
 * cancellation, then builds a relative path under ApiVersionPrefix with escaped segments, logs the
 * combined URI, and passes the request through AddAuthenticationAndHeaders before adding query
 * arguments and the cancellation token. The reads return a deserialized model, and the writes
 * return whether the response reported a success status. All methods share only the inherited
 * Client, Logger and ApiVersionPrefix.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;
using System.Runtime.CompilerServices;

namespace ALTEVO.IdentityManager.Connector;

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
    /// <summary>
    /// Reads a role by its code with the access level as a query argument and deserializes the body
    /// straight to RoleModel, with no not-found handling of its own.
    /// </summary>
    public async Task<RoleModel> GetByRoleCodeAsync(string roleCode, DataAccessLevel accessLevel = DataAccessLevel.Application, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        // Escaping keeps a code such as "a/b" as the single segment "a%2Fb", so it cannot change
        // the route. A null roleCode makes Uri.EscapeDataString throw ArgumentNullException.
        var path = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";

        Logger.LogDebug($"Retrieving data from {CombineUri(path)}");

        // Authentication and headers are applied before the query argument and token are added, so
        // this await finishes first.
        var request = await AddAuthenticationAndHeaders(Client.GetAsync(path), ct).ConfigureAwait(false);

        var uri = request.WithArgument(nameof(accessLevel), accessLevel.ToString()).WithCancellationToken(ct);

        return await uri.As<RoleModel>().ConfigureAwait(false);
    }

    /// <summary>
    /// Does the same lookup as the overload above, but passes acceptNotFound both to the request
    /// options and to GetSingleResultAsync, which produces the final result.
    /// </summary>
    public async Task<RoleModel> GetByRoleCodeAsync(string roleCode, bool acceptNotFound = true, DataAccessLevel accessLevel = DataAccessLevel.Application, CancellationToken ct = default)
    {
        ct.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/Roles/{Uri.EscapeDataString(roleCode)}/byCode";

        Logger.LogDebug($"Retrieving data from {CombineUri(path)}");

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(path), ct).ConfigureAwait(false);

        var uri = request.WithOptions(acceptNotFound: acceptNotFound)
            .WithArgument(nameof(accessLevel), accessLevel.ToString()).WithCancellationToken(ct);

        return await GetSingleResultAsync<RoleModel>(uri, acceptNotFound, ct).ConfigureAwait(false);
    }

    /// <summary>
    /// Reads one tenant request by id. An empty or null id is rejected here, before any request is
    /// built.
    /// </summary>
    public async Task<TenantRequestModel> GetByTenantIdAsync(string id, bool acceptNotFound = true, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}";
        Logger.LogDebug($"Retrieving data from {CombineUri(path)}");

        var request = await AddAuthenticationAndHeaders(Client.GetAsync(path), ct).ConfigureAwait(false);

        var uri = request.WithOptions(acceptNotFound: acceptNotFound).WithCancellationToken(ct);

        return await GetSingleResultAsync<TenantRequestModel>(uri, acceptNotFound, ct).ConfigureAwait(false);
    }

    /// <summary>
    /// Marks a plan item as inProgress and attaches a log message. It shares the same PATCH route
    /// with the other status methods and differs only in the update body.
    /// </summary>
    public async Task<bool> UpdateExecutionPlanItemStatusAsync(string id, string planItemCode, string message, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        // Both id and planItemCode are escaped separately, so each stays a single path segment.
        // Only id is checked for null or empty, and a null planItemCode throws from
        // Uri.EscapeDataString instead.
        var path = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";

        Logger.LogDebug($"Update item status to {CombineUri(path)}");

        var update = new TenantRequestExecuteItemModelUpdate()
        {
            Status = TenantRequestStatus.inProgress,
            LogMessage = message,
        };

        var request = await AddAuthenticationAndHeaders(Client.PatchAsync(path, update), ct).ConfigureAwait(false);

        var uri = request.WithCancellationToken(ct);

        // The raw response is awaited instead of a model, because the result is only the success
        // flag of the status code.
        var response = await uri.AsResponse().ConfigureAwait(false);

        return response.IsSuccessStatusCode;
    }

    /// <summary>
    /// Marks the plan item as failed and sends the exception's Message together with its full
    /// ToString text, which includes the stack trace.
    /// </summary>
    public async Task<bool> UpdateExecutionPlanItemStatusAsync(string id, string planItemCode, Exception ex, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";

        Logger.LogDebug($"Update item status to {CombineUri(path)}");

        var update = new TenantRequestExecuteItemModelUpdate()
        {
            Status = TenantRequestStatus.failed,
            ExceptionMessage = ex.Message,
            ExceptionDetailMessage = ex.ToString()
        };

        var request = await AddAuthenticationAndHeaders(Client.PatchAsync(path, update), ct).ConfigureAwait(false);

        var uri = request.WithCancellationToken(ct);

        var response = await uri.AsResponse().ConfigureAwait(false);

        return response.IsSuccessStatusCode;
    }

    /// <summary>
    /// Attaches exception details but leaves the status as inProgress. Unlike the Exception
    /// overload of UpdateExecutionPlanItemStatusAsync, this does not mark the item failed.
    /// </summary>
    public async Task<bool> ReportExecutionPlanItemExceptionAsync(string id, string planItemCode, Exception exception, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";

        Logger.LogDebug($"Update item status to {CombineUri(path)}");

        var update = new TenantRequestExecuteItemModelUpdate()
        {
            Status = TenantRequestStatus.inProgress,
            ExceptionMessage = exception.Message,
            ExceptionDetailMessage = exception.ToString()
        };

        var request = await AddAuthenticationAndHeaders(Client.PatchAsync(path, update), ct).ConfigureAwait(false);

        var uri = request.WithCancellationToken(ct);

        var response = await uri.AsResponse().ConfigureAwait(false);

        return response.IsSuccessStatusCode;
    }


    /// <summary>
    /// Converts a boolean outcome into a status: true sends executed and false sends failed. No
    /// message or exception fields are set.
    /// </summary>
    public async Task<bool> UpdateExecutionPlanItemStatusAsync(string id, string planItemCode, bool success, CancellationToken ct = default)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var path = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";

        Logger.LogDebug($"Update item status to {CombineUri(path)}");

        var update = new TenantRequestExecuteItemModelUpdate()
        {
            Status = success ? TenantRequestStatus.executed : TenantRequestStatus.failed
        };

        var request = await AddAuthenticationAndHeaders(Client.PatchAsync(path, update), ct).ConfigureAwait(false);

        var uri = request.WithCancellationToken(ct);

        var response = await uri.AsResponse().ConfigureAwait(false);

        return response.IsSuccessStatusCode;
    }
}
