/*
 * Narrows user–organization relations by organization name or code.
 */
namespace ALTEVO.IdentityProvider.Contracts.Filters;

public class UserOrganizationRelationFilter
{
    public string OrganizationName { get; set; }

    public string OrganizationCode { get; set; }
}
