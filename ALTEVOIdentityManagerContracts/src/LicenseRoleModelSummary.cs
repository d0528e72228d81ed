/*
 * Flat summary of a license role with a plain string name and optional user limit and count.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class LicenseRoleModelSummary
    {
        public string RoleCode { get; set; }
        public string RoleName { get; set; }
        public int? UserMaxCount { get; set; }
        public int? UserCount { get; set; }
    }
}
