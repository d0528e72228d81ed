namespace ALTEVO.IdentityManager.Contracts.Config
{
    /// <summary>
    /// Bound from the configuration section named by DefaultSectionName.
    /// </summary>
    public class TenantInitOptions
    {
        public static readonly string DefaultSectionName = "TenantInitOptions";
        public TenantInitMainDataOptions MainTenantDatabase { get; set; }

        /// <summary>
        /// Tenant Id where is created default group of data for common shared repositories.
        /// If not defined trial db is used instead.
        /// </summary>
        public string? DefaultParentTenantId { get; set; }

        /// <summary>
        /// When true, tenant initiation requires identity provider be started first.
        /// </summary>
        public bool IdpDependencyWithoutBus { get; set; }
    }
}
