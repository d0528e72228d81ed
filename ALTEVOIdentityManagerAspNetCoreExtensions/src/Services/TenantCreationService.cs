/*
 * Runs one plan item of a tenant creation request for this application. ExecuteAsync loads the
 * request, picks the single registered ITenantCreationUnit that accepts the item and runs it. It
 * then records success or failure on the item through the identity manager client, and a failed
 * unit has its compensation run first. The instance owns a runtime context scope, created in the
 * constructor, from which the client is resolved; Dispose releases it. Units receive this instance
 * and can read TenantRequest and call NotifyAsync.
 */
using ALTEVO.Core.Identity;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Events;
using ALTEVO.IdentityManager.Contracts.TenantCreation;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using System;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.IdentityManager.AspNetCore.Extensions.Services;

public class TenantCreationService : ITenantCreationContext
{
    public TenantCreationService(IRuntimeContext runtimeContext, 
        IServiceProvider serviceProvider,
        IOptions<AuthorizationServiceOptions> authorizationServiceOptions,
        ILogger<TenantCreationService> logger)
    {
        RuntimeContext = runtimeContext;
        ServiceProvider = serviceProvider;
        AuthorizationServiceOptions = authorizationServiceOptions;
        Logger = logger;
        // A scope is created here for every instance and kept until Dispose, so the client
        // resolved from it stays usable for the object's lifetime. TraceContext is set before the
        // client is resolved.
        IDMServiceScope = ServiceProvider.GetRequiredService<IRuntimeContextScope>();
        IDMServiceScope.TraceContext = RuntimeContext.Trace;
        
        IDMServiceClient = IDMServiceScope.ScopeProvider.GetRequiredService<IIdentityManagerClient>();

        ApplicationCode = authorizationServiceOptions.Value.ApplicationCode;
    }

    public string ApplicationCode { get; }

    protected IRuntimeContext RuntimeContext { get; }

    public IServiceProvider ServiceProvider { get; }

    protected IOptions<AuthorizationServiceOptions> AuthorizationServiceOptions { get; }

    public ILogger<TenantCreationService> Logger { get; }

    public TenantRequestModel TenantRequest { get; private set; }

    protected IRuntimeContextScope IDMServiceScope { get; }

    protected IIdentityManagerClient IDMServiceClient { get; }


    public void Dispose()
    {
        IDMServiceScope.Dispose();
    }

    public async Task ExecuteAsync(TenantRequestExecuteItemEvent executeItemEvent, CancellationToken ct)
    {
        // Events for other applications are ignored without any status update.
        if (executeItemEvent.ApplicationCode != ApplicationCode)
        {
            return;
        }

        try
        {
            // Set before a unit is chosen, so IsPlanItemValid and the unit can read it. If loading
            // fails, the item is marked failed and the exception is rethrown, unlike the later
            // failures.
            TenantRequest = await IDMServiceClient.TenantRequests.GetByIdAsync(executeItemEvent.TenantRequestId, false, ct);
        }
        catch (Exception ex)
        {
            await NotifyFailedAsync(executeItemEvent, ex, ct);
            throw;
        }

        var units = ServiceProvider.GetServices<ITenantCreationUnit>();
        // SingleOrDefault throws if more than one unit accepts the item; that throw is not caught
        // here, so no status is written for it.
        var workerUnit = units.SingleOrDefault(r => r.IsPlanItemValid(this, executeItemEvent));

        if (workerUnit == null)
        {
            string msg = "Unsupported tenant request execution plan code '" + executeItemEvent.ItemCode + "'. Execution unit not found.";
            // When no unit matches, the item is marked failed and the method returns normally.
            await NotifyFailedAsync(executeItemEvent, msg, ct);
            return;
        }

        try
        {
            await workerUnit.ExecuteAsync(this, executeItemEvent, ct);
            // Success is recorded only after the unit completes. A throw from the success update
            // also goes to the catch and triggers compensation.
            await NotifySuccessAsync(executeItemEvent, ct);
        }
        catch (Exception ex)
        {
            try
            {
                // run compensation
                await NotifyAsync(executeItemEvent, "Execution item '" + executeItemEvent.ItemCode + "' compensation start", ct);
                await workerUnit.CompensationAsync(this, executeItemEvent, ct);
                await NotifyAsync(executeItemEvent, "Execution item '" + executeItemEvent.ItemCode + "' compensation end", ct);
            }
            catch (Exception compEx)
            {
                // report (write to log), but do not rethrow
                Logger.LogError(compEx, "Failed compensation of unit " + workerUnit.GetType().FullName + ". " + ex.Message);
            }

            // The original exception is recorded on the item and then swallowed, so the caller
            // sees a normal return after a failed unit.
            await NotifyFailedAsync(executeItemEvent, ex, ct);
        }
    }

    /// <summary>
    /// Adds a log entry to the item without changing its status.
    /// </summary>
    public Task NotifyAsync(TenantRequestExecuteItemEvent executeItemEvent, string message, CancellationToken ct)
    {
        return IDMServiceClient.TenantRequests.AddItemExecuteLogAsync(executeItemEvent.TenantRequestId, executeItemEvent.ItemCode, message, ct);
    }

    /// <summary>
    /// The log entry is written before the status is set to failed; if the log call throws, the
    /// status is not updated.
    /// </summary>
    public async Task NotifyFailedAsync(TenantRequestExecuteItemEvent executeItemEvent, string message, CancellationToken ct)
    {
        await IDMServiceClient.TenantRequests.AddItemExecuteLogAsync(executeItemEvent.TenantRequestId, executeItemEvent.ItemCode, message, ct);
        await IDMServiceClient.TenantRequests.UpdateItemExecuteStatusAsync(executeItemEvent.TenantRequestId, executeItemEvent.ItemCode, false, ct);
    }

    private async Task NotifyFailedAsync(TenantRequestExecuteItemEvent executeItemEvent, Exception ex, CancellationToken ct)
    {
        await IDMServiceClient.TenantRequests.AddItemExecuteLogAsync(executeItemEvent.TenantRequestId, executeItemEvent.ItemCode, ex, ct);
        await IDMServiceClient.TenantRequests.UpdateItemExecuteStatusAsync(executeItemEvent.TenantRequestId, executeItemEvent.ItemCode, false, ct);
    }

    private Task NotifySuccessAsync(TenantRequestExecuteItemEvent executeItemEvent, CancellationToken ct)
    {
        return IDMServiceClient.TenantRequests.UpdateItemExecuteStatusAsync(executeItemEvent.TenantRequestId, executeItemEvent.ItemCode, true, ct);
    }
}
