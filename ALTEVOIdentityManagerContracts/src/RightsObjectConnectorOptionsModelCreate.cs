/*
 * Create input for connector options that adds no fields to its base.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectConnectorOptionsModelCreate : RightsObjectOptionsModelCreate
    {
    }
}
