/*
 * Default account data that adds an Id to the shared application code and role codes.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class AccountDefaultModel : AccountDefaultModelBase
    {
        public string Id { get; set; }
    }
}
