/*
 * Partial profile update command; UserId is the only non-nullable string, and the other text
 * fields may be left null.
 */
namespace ALTEVO.IdentityManager.Contracts.Commands
{
    /// <summary>
    /// Allows to update partialy account profile information.
    /// </summary>
    public class UpdateAccountProfile
    {
        public bool IsRegistered { get; set; }
        public string? Company { get; set; }
        public string? FirstName { get; set; }
        public string? Lastname { get; set; }
        public string? Position { get; set; }
        public string? Location { get; set; }
        public string? Locale { get; set; }
        public string? PersonId { get; set; }
        /// <summary>
        /// Unlike the profile fields above, this is declared non-nullable.
        /// </summary>
        public string UserId { get; set; }
        public bool Community { get; set; }
    }
}
