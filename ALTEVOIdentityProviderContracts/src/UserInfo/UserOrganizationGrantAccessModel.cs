/*
 * Names the user to grant organization access and whether that organization is selected
 * automatically.
 */
namespace ALTEVO.IdentityProvider.Contracts.UserInfo;

public class UserOrganizationGrantAccessModel
{
    public string UserId { get; set; }

    public bool AutoSelectOrganization { get; set; }
}
