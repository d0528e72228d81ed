/*
 * Names the user losing organization access, which is required, plus an optional organization id
 * to select.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityProvider.Contracts.UserInfo;

public class UserOrganizationRemoveAccessModel
{
    [Required]
    public string UserId { get; set; }

    public string SelectOrganizationId { get; set; }
}
