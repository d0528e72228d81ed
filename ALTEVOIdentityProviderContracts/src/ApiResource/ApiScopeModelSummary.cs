/*
 * Carries the name, display name and description of one API scope.
 */
namespace ALTEVO.IdentityProvider.Contracts.ApiResource;

public class ApiScopeModelSummary
{
    public string Name { get; set; }

    public string DisplayName { get; set; }

    public string Description { get; set; }
}
