/*
 * Describes one role member with its kind and its role, plus the related account and person models
 * and a separate AccountRoleId.
 */
namespace ALTEVO.IdentityManager.Contracts;

public class RoleMemberModel
{
    public string Id { get; set; }
    public string Name { get; set; }
    public RoleMemberKind Kind { get; set; }
    public RoleModel Role { get; set; }

    public string AccountRoleId { get; set; }
    public AccountModel Account { get; set; }
    public PersonAccountModel Person { get; set; }
}
