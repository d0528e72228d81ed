/*
 * Describes one application license: package, edition, application and license codes, order
 * number, status, frontend and backend URLs, validity window and role data.
 */
namespace ALTEVO.IdentityManager.Contracts.Licenses
{
    public class ApplicationLicenseModel
    {
        public string Id { get; set; }
        public string? SolutionPackageCode { get; set; }
        public string? EditionCode { get; set; }
        public string? ApplicationCode { get; set; }
        public string? LicenseCode { get; set; }
        public string? OrderNumber { get; set; }
        /// <summary>
        /// Nullable, so a license can exist without any status.
        /// </summary>
        public LicenseSystemStatus? LicenseStatus { get; set; }
        public string? FrontendUrl { get; set; }
        public string? BackendUrl { get; set; }
        public DateTime? ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }
        public ApplicationLicenseRoleModel Role { get; set; }

        /// <summary>
        /// The false argument makes any use a compiler warning, not an error.
        /// </summary>
        [Obsolete("Use Billing period from Order domain instead.", false)]
        public string BillingPeriod { get; set; }
    }
}
