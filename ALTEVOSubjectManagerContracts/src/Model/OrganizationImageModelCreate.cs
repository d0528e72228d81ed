/*
 * Input for attaching an image to an organization: an image type enum, a name and the id of an
 * upload.
 */
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationImageModelCreate
	{
        public OrganizationImageType ImageType { get; set; }
        public string? ImageName { get; set; }
        public string? ImageUploadId { get; set; }
    }
}
