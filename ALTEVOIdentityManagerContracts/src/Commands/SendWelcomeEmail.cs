namespace ALTEVO.IdentityManager.Contracts.Commands
{
    /// <summary>
    /// Represents command to send welcome email to specific account.
    /// </summary>
    public class SendWelcomeEmail
    {
        /// <summary>
        /// User's name, by which user is identified in standard login process (user mostly get name by himself during registration).
        /// </summary>
        public string UserName { get; set; }

        /// <summary>
        /// User's locale that is preferred before email was sent.
        /// </summary>
        public string? Locale { get; set; }

        /// <summary>
        /// Defines URL where welcome email points should return. 
        /// </summary>
        public string ReturnUrl { get; set; }

        /// <summary>
        /// Defines URL from where is welcome email sent from.
        /// </summary>
        public string OriginUrl { get; set; }
    }
}
