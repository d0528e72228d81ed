namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Initiated to process tenant request plan item. (i.e Idp, Billing, App_XY, ...)
    /// </summary>
    public class TenantRequestExecuteItemEvent
    {
        /// <summary>
        /// Identifies one plan item of a tenant request; all fields are nullable.
        /// </summary>
        public string? TenantRequestId { get; set; }
        public string? ItemCode { get; set; }
        public string? ApplicationCode { get; set; }
    }
}
