/*
 * UI element options create payload with only the inherited OptionsType.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectUIElementOptionsModelCreate : RightsObjectOptionsModelCreate
    {
        public RightsObjectUIElementOptionsModelCreate() { }
    }
}
