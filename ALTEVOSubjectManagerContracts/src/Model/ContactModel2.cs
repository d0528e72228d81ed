/*
 * Contact entry shaped like ContactModel with an added IsPublic flag, which reads false when
 * omitted. ContactGroupId stays optional here.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactModel2
    {
        public string? Id { get; set; }

        [Required]
        public string? Value { get; set; }

        [Required]
        public DateTime ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }

        [Required]
        public string? ContactTypeId { get; set; }
        public string? ContactGroupId { get; set; }
        public string? RoleCode { get; set; }
        public bool IsPublic { get; set; }
    }
}
