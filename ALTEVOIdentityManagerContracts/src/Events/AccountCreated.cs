namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Sent when account was created. I.e. from welcome email, password was not yet set.
    /// </summary>
    public class AccountCreated
    {
        /// <summary>
        /// Identifier of the new account.
        /// </summary>
        public string AccountId { get; set; }
    }
}
