/*
 * Create input for default account data; it adds nothing to the shared base.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class AccountDefaultModelCreate : AccountDefaultModelBase
    {
    }
}
