/*
 * Input for creating a contact: like ContactModel2 without the Id. Here ContactGroupId is also
 * [Required], so validation rejects a null, empty or whitespace group id.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactModelCreate
    {
        [Required]
        public string? Value { get; set; }

        [Required]
        public DateTime ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }

        [Required]
        public string? ContactTypeId { get; set; }

        [Required]
        public string? ContactGroupId { get; set; }
        public string? RoleCode { get; set; }
        public bool IsPublic { get; set; }
    }
}
