/*
 * Registration input that can tie a new login to an existing person id. Only Username is required,
 * and the Email and Password type hints check neither format nor strength.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.ComponentModel.DataAnnotations;

    public class RegisterModelWithPerson
    {
        public string PersonId { get; set; }

        [Required]
        public string Username { get; set; }

        [DataType(DataType.EmailAddress)]
        public string Email { get; set; }

        [DataType(DataType.Password)]
        public string Password { get; set; }

        public string Locale { get; set; }

        public bool Community { get; set; }

        public string ReturnUrl { get; set; }
    }
}
