namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Represents that event has been completed.
    /// </summary>
    public class ApplicationSolutionPartnerDefaultStarted
    {
        /// <summary>
        /// Tenant whose solution partner defaults started.
        /// </summary>
        public string TenantId { get; set; }
    }
}
