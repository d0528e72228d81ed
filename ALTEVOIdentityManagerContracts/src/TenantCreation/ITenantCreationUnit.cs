/*
 * Contract for one tenant creation step: IsPlanItemValid checks a plan item event against the
 * context, while ExecuteAsync and CompensationAsync take the same context and event plus a
 * cancellation token.
 */
using ALTEVO.IdentityManager.Contracts.Events;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.IdentityManager.Contracts.TenantCreation
{
    public interface ITenantCreationUnit
    {
        bool IsPlanItemValid(ITenantCreationContext context, TenantRequestExecuteItemEvent executeItemEvent);
        Task ExecuteAsync(ITenantCreationContext context, TenantRequestExecuteItemEvent executeItemEvent, CancellationToken ct);
        Task CompensationAsync(ITenantCreationContext context, TenantRequestExecuteItemEvent executeItemEvent, CancellationToken ct);
    }
}
