/*
 * Create payload for data template options, adding nothing to the base's OptionsType.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectDataTemplateOptionsModelCreate : RightsObjectOptionsModelCreate
    {
        public RightsObjectDataTemplateOptionsModelCreate() { }
    }
}
