/*
 * Widget options read model, holding only the inherited Id and OptionsType.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectWidgetOptionsModel : RightsObjectOptionsModel
    {
        public RightsObjectWidgetOptionsModel() { }
    }
}
