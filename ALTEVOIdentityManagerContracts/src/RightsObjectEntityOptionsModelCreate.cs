/*
 * Entity options create payload; it carries only the inherited required OptionsType.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class RightsObjectEntityOptionsModelCreate : RightsObjectOptionsModelCreate
    {
        public RightsObjectEntityOptionsModelCreate() { }
    }
}
