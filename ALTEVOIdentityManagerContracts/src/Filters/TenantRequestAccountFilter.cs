/*
 * Tenant request account filter; all criteria are optional, including the nullable welcome email
 * flag.
 */
namespace ALTEVO.IdentityManager.Contracts.Filters
{
    public class TenantRequestAccountFilter
    {
        public string? Name { get; set; }
        public string? Email { get; set; }
        public string? RoleName { get; set; }
        public bool? SendWelcomeInvitationEmail { get; set; }
    }
}
