/*
 * Seven options type names; RightsObjectOptionsModelJsonConverter uses each member name as a key
 * mapped to a concrete model type.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public enum RightsObjectOptionsTypeName
    {
        RightObjectConnectorOptions = 1,
        RightObjectNavigationOptions = 2,
        RightObjectApiEndpointOptions = 3,
        RightObjectDataTemplateOptions = 4,
        RightObjectWidgetOptions = 5,
        RightObjectEntityOptions = 6,
        RightObjectUIElementOptions = 7,
    }
}
