namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Sent when account was changed. I.e. email, phone number, names, inactive state changed.
    /// </summary>
    public class AccountChanged
    {
        /// <summary>
        /// Identifier of the changed account.
        /// </summary>
        public string AccountId { get; set; }
    }
}
