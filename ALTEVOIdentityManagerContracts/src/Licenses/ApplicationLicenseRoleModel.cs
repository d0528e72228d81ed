/*
 * License role data: role code, optional user limit and count, trial flag.
 */
namespace ALTEVO.IdentityManager.Contracts.Licenses
{
    public class ApplicationLicenseRoleModel
    {
        public string? RoleCode { get; set; }
        public int? UserMaxCount { get; set; }
        public int? UserCount { get; set; }
        public bool IsTrial { get; set; }
    }
}
