/*
 * Context handed to tenant creation units: an application code, a service provider, the tenant
 * request, and NotifyAsync, which takes a plan item event and a message.
 */
using ALTEVO.IdentityManager.Contracts.Events;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Contracts.TenantCreation
{
    public interface ITenantCreationContext
    {
        string ApplicationCode { get; }

        IServiceProvider ServiceProvider { get; }

        TenantRequestModel TenantRequest { get; }

        Task NotifyAsync(TenantRequestExecuteItemEvent executeItemEvent, string message, CancellationToken ct);
    }
}
