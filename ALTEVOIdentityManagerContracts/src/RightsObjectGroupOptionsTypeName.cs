/*
 * Names the single group options type, RightObjectGroupNavigationOptions, valued 1.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public enum RightsObjectGroupOptionsTypeName
    {
        RightObjectGroupNavigationOptions = 1
    }
}
