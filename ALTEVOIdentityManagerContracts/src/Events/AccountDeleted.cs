namespace ALTEVO.IdentityManager.Contracts.Events
{
    /// <summary>
    /// Sent when account was deleted.
    /// </summary>
    public class AccountDeleted
    {
        /// <summary>
        /// Identifier of the deleted account.
        /// </summary>
        public string AccountId { get; set; }
    }
}
