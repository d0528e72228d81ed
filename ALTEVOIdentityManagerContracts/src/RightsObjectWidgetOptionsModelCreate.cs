/*
 * Widget options create payload with only the inherited OptionsType.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectWidgetOptionsModelCreate : RightsObjectOptionsModelCreate
    {
        public RightsObjectWidgetOptionsModelCreate() { }
    }
}
