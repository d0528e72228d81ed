/*
 * Account role entry with role and group codes and names.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class PersonAccountRoleModel : AccountRoleModel
    {
        /// <summary>
        /// This RoleCode hides the inherited one, so code typed as AccountRoleModel reads a
        /// separate property.
        /// </summary>
        public string RoleCode { get; set; }
        public string RoleName { get; set; }
        public string GroupCode { get; set; }
        public string GroupName { get; set; }
    }
}
