/*
 * Update for one executed tenant request item: a new status plus optional exception, detail and
 * log messages.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestExecuteItemModelUpdate
    {
        public TenantRequestStatus Status { get; set; }
        public string ExceptionMessage { get; set; }
        public string ExceptionDetailMessage { get; set; }
        public string LogMessage { get; set; }
    }
}
