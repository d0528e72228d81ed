namespace ALTEVO.IdentityManager.Contracts
{
    /// <summary>
    /// Tenant and tenant owner values handed to a script when a tenant is set up. All values are
    /// plain strings with no validation attributes, so any of them may be null.
    /// </summary>
    public class PowerShellScriptParams
    {
        /// <summary>
        /// Tenant Identifier
        /// </summary>
        public string TenantId { get; set; }

        /// <summary>
        /// Gets or sets the name of the tenant.
        /// </summary>
        public string TenantName { get; set; }

        /// <summary>
        /// Tenant Owner account
        /// </summary>
        public string TenantOwnerAccountId { get; set; }

        /// <summary>
        /// Tenant Owner account username
        /// </summary>
        public string TenantOwnerUserName { get; set; }

        /// <summary>
        /// Tenant Owner email
        /// </summary>
        public string TenantOwnerEmail { get; set; }

        /// <summary>
        /// Tenant Owner first name
        /// </summary>
        public string TenantOwnerFirstName { get; set; }

        /// <summary>
        /// Tenant Owner last name
        /// </summary>
        public string TenantOwnerLastName { get; set; }

        /// <summary>
        /// OrganizationIdentificationNumber for creating tenant
        /// </summary>
        public string TenantOrganizationIdentificationNumber { get; set; }

        /// <summary>
        /// OrganizationIdentificationCountryCode for creating tenant
        /// </summary>
        public string TenantOrganizationIdentificationCountryCode { get; set; }

        /// <summary>
        /// Tenant organization name
        /// </summary>
        public string TenantOrganizationName { get; set; }
    }
}
