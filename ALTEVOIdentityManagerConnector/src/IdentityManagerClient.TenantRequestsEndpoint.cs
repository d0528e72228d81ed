/*
 * Reports execution progress of tenant request plan items to the Identity Manager API and reads
 * tenant requests by id. Four methods send a PATCH with a TenantRequestExecuteItemModelUpdate to
 * the same TenantRequests/{id}/ExecutionPlan/{planItemCode}/Update path and differ only in the
 * status and text they set: log entries keep the status Running, a success flag maps to Completed
 * or Failed, and an exception maps to Failed with its message and full text. These four report the
 * outcome as a bool from the response status rather than a deserialized body.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using Microsoft.Extensions.Logging;
using Pathoschild.Http.Client;

namespace ALTEVO.IdentityManager.Connector;

public partial class IdentityManagerClient : IIdentityManagerClientTenantRequestsEndpoint
{
    /// <summary>
    /// Only id is checked up front; a null planItemCode throws ArgumentNullException from
    /// Uri.EscapeDataString when the path is built.
    /// </summary>
    async Task<bool> IIdentityManagerClientTenantRequestsEndpoint.AddItemExecuteLogAsync(string id, string planItemCode, string message, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";
        Logger.LogDebug("Update item status to {Url}", CombineUri(resource));

        // The body carries the log message with status Running, so adding a log entry does not
        // move the item to a final state.
        var request = (await AddAuthenticationAndHeaders(Client.PatchAsync(resource, new TenantRequestExecuteItemModelUpdate { Status = TenantRequestStatus.Running, LogMessage = message }), ct))
            .WithCancellationToken(ct);

        // The result is the response's IsSuccessStatusCode, which is true only for a status from
        // 200 to 299.
        var response = await request.AsResponse();

        if (response.IsSuccessStatusCode)
            return true;
        else
            return false;
    }


    async Task<bool> IIdentityManagerClientTenantRequestsEndpoint.AddItemExecuteLogAsync(string id, string planItemCode, Exception exception, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";
        Logger.LogDebug("Update item status to {Url}", CombineUri(resource));

        // ExceptionMessage holds only exception.Message, while ExceptionDetailMessage holds
        // exception.ToString(), which adds the exception type and stack trace; the status stays
        // Running.
        var request = (await AddAuthenticationAndHeaders(Client.PatchAsync(resource, new TenantRequestExecuteItemModelUpdate { Status = TenantRequestStatus.Running, ExceptionMessage = exception.Message, ExceptionDetailMessage = exception.ToString() }), ct))
            .WithCancellationToken(ct);

        var response = await request.AsResponse();

        if (response.IsSuccessStatusCode)
            return true;
        else
            return false;
    }

    async Task<bool> IIdentityManagerClientTenantRequestsEndpoint.UpdateItemExecuteStatusAsync(string id, string planItemCode, bool success, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";
        Logger.LogDebug("Update item status to {Url}", CombineUri(resource));

        // success true sends Completed and false sends Failed, with no log or exception text
        // attached.
        var request = (await AddAuthenticationAndHeaders(Client.PatchAsync(resource, new TenantRequestExecuteItemModelUpdate { Status = success ? TenantRequestStatus.Completed : TenantRequestStatus.Failed}), ct))
            .WithCancellationToken(ct);

        var response = await request.AsResponse();

        if (response.IsSuccessStatusCode)
            return true;
        else
            return false;
    }

    async Task<bool> IIdentityManagerClientTenantRequestsEndpoint.UpdateItemExecuteStatusAsync(string id, string planItemCode, Exception ex, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}/ExecutionPlan/{Uri.EscapeDataString(planItemCode)}/Update";
        Logger.LogDebug("Update item status to {Url}", CombineUri(resource));

        // Marks the item Failed and sends the exception text the same way as the exception logging
        // overload.
        var request = (await AddAuthenticationAndHeaders(Client.PatchAsync(resource, new TenantRequestExecuteItemModelUpdate { Status = TenantRequestStatus.Failed, ExceptionMessage = ex.Message, ExceptionDetailMessage = ex.ToString() }), ct))
            .WithCancellationToken(ct);

        var response = await request.AsResponse();

        if (response.IsSuccessStatusCode)
            return true;
        else
            return false;
    }

    /// <summary>
    /// acceptNotFound is passed both to WithOptions and to GetSingleResultAsync, which produces the
    /// TenantRequestModel; the nullable return type leaves room for a missing request.
    /// </summary>
    async Task<TenantRequestModel?> IIdentityManagerClientTenantRequestsEndpoint.GetByIdAsync(string id, bool acceptNotFound, CancellationToken ct)
    {
        if (string.IsNullOrEmpty(id)) throw new ArgumentNullException(nameof(id));

        ct.ThrowIfCancellationRequested();

        var resource = $"{ApiVersionPrefix}/TenantRequests/{Uri.EscapeDataString(id)}";
        Logger.LogDebug("Retrieving data from {Url}", CombineUri(resource));

        var request = (await AddAuthenticationAndHeaders(Client.GetAsync(resource), ct))
            .WithOptions(acceptNotFound)
            .WithCancellationToken(ct);

        return await GetSingleResultAsync<TenantRequestModel>(request, acceptNotFound, ct);
    }
}
