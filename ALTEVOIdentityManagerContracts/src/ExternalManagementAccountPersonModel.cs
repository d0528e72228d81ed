/*
 * Links an account to a person with a user name, code and contact fields.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.ComponentModel.DataAnnotations;

    public class ExternalManagementAccountPersonModel
    {
        /// <summary>
        /// Required rejects null, empty and whitespace-only strings, so AccountId, PersonId and
        /// UserName must hold text.
        /// </summary>
        [Required]
        public string AccountId { get; set; }
        [Required]
        public string PersonId { get; set; }
        public string FirstName { get; set; }
        public string Surname { get; set; }
        /// <summary>
        /// The email is only marked by type; its format is not checked here.
        /// </summary>
        [DataType(DataType.EmailAddress)]
        public string Email { get; set; }
        [Required]
        public string UserName { get; set; }
        public string Code { get; set; }
    }
}
