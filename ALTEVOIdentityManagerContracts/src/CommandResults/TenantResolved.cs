namespace ALTEVO.IdentityManager.Contracts.CommandResults
{
    /// <summary>
    /// Result of tenant resolution; TenantId is null when none was found.
    /// </summary>
    public class TenantResolved
    {
        /// <summary>
        /// True if created tenant is defined with default trial tenant templated.
        /// </summary>
        public bool TrialTenant { get; set; }
        public string? TenantId { get; set; }
        public string? Name { get; set; }
        public ICollection<string> Identifiers { get; set; }
    }
}
