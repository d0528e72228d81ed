/*
 * Input for updating a contact, with the same members and validation as the creation input,
 * including the required ContactGroupId.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactModelUpdate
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
