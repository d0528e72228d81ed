namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Represents tenant deletion integration event. It doesn't permanently delete tenant with data - only makes status
    /// with flag IsDeleted. Data can be permanetly deleted later in administration.
    /// </summary>
    public class TenantDeleted
    {
        /// <summary>
        /// Tenant with passed id is deleted.
        /// </summary>
        public string TenantId { get; set; }
        /// <summary>
        /// If enabled, permanently delete will happen immediatelly.
        /// </summary>
        public bool HardDeleteImmediately { get; set; }
    }
}
