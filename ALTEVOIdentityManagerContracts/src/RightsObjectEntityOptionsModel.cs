/*
 * Entity options read model; it adds no members to the base's Id and OptionsType.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectEntityOptionsModel : RightsObjectOptionsModel
    {
        public RightsObjectEntityOptionsModel() { }
    }
}
