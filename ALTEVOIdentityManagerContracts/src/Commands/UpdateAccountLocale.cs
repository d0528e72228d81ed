namespace ALTEVO.IdentityManager.Contracts.Commands
{
    /// <summary>
    /// Allows update user's account specific locale. 
    /// </summary>
    public class UpdateAccountLocale
    {
        /// <summary>
        /// Locale code stored on the account.
        /// </summary>
        public string Locale { get; set; }
    }
}
