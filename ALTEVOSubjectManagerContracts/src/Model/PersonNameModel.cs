/*
 * Structured person name; FirstName and Surname are Required, while middle name and the pre- and
 * post-name titles are optional.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class PersonNameModel
    {
        [Required]
        public string FirstName { get; set; } = null!;

        public string? MiddleName { get; set; }

        [Required]
        public string Surname { get; set; } = null!;

        public string? TitlePre { get; set; }

        public string? TitlePost { get; set; }
    }
}
