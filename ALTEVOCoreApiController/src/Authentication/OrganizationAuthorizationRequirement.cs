/*
 * Organization id and code pair, where a null part matches any value during verification.
 */
namespace ALTEVO.Core.ApiController.Authentication;

public class OrganizationAuthorizationRequirement
{
    public string Id { get; set; }
    public string Code { get; set; }
}
