/*
 * Command pairing an email with an optional tenant id to resolve.
 */
namespace ALTEVO.IdentityManager.Contracts.Commands
{
    public class ResolveTenant
    {
        public string Email { get; set; }
        public string? TenantId { get; set; }
    }
}
