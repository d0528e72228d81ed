/*
 * Tenant request filter with optional tenant and organization text criteria and a solution partner
 * inclusion flag.
 */
namespace ALTEVO.IdentityManager.Contracts.Filters
{
    public class TenantRequestFilter
    {
        public string? TenantName { get; set; }

        public string? OrganizationNumber { get; set; }

        public string? OrganizationName { get; set; }

        public bool IncludeSolutionPartners { get; set; }
    }
}
