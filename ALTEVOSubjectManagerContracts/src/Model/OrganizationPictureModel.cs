/*
 * Picture upload for an organization: a required organization id and content type, with the
 * content as an optional base64 string.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationPictureModel
    {
		[Required]
		public string? OrganizationId { get; set; }
		[Required]
		public string? ContentType { get; set; }
        public string? ContentBase64Value { get; set; }
    }
}
