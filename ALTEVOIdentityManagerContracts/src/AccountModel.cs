/*
 * Links an account id, user name and user id to a person id, with a NewAccount flag.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class AccountModel
    {
        public string Id { get; set; }
        public string UserName { get; set; }
        public string PersonId { get; set; }
        public bool NewAccount { get; set; }
        public string UserId { get; set; }
    }
}
