/*
 * A person's name parts with optional titles; validation requires a non-empty first name and
 * surname.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.ComponentModel.DataAnnotations;

    public class PersonNameModel
    {
        [Required]
        public string FirstName { get; set; }
        public string MiddleName { get; set; }
        [Required]
        public string Surname { get; set; }
        public string TitlePre { get; set; }
        public string TitlePost { get; set; }
    }
}
