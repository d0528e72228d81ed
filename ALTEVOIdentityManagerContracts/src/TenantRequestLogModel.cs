/*
 * Log entry of a tenant request; TraceId has a private setter, so code outside this class cannot
 * assign it.
 */
using ALTEVO.Core.Domain.Contracts;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestLogModel : BaseEntityModel<string>
    {
        public string TraceId { get; private set; }
        public string Message { get; set; } 
        public string DetailMessage { get; set; }
    }
}
