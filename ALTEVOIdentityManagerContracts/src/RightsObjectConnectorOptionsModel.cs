/*
 * Connector options type that adds no fields to the base options.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectConnectorOptionsModel : RightsObjectOptionsModel
    {
    }
}
