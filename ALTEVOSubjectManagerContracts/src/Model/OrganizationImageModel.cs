/*
 * Stored organization image: the creation members plus Id, DownloadUrl and a computed IsDefault.
 */
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationImageModel : OrganizationImageModelCreate
	{
		public string? Id { get; set; }
		public string? DownloadUrl { get; set; }
		/// <summary>
		/// IsDefault is computed on each read by exact string comparison with
		/// Guid.Empty.ToString(); a null ImageUploadId gives false.
		/// </summary>
		public bool IsDefault => ImageUploadId == Guid.Empty.ToString();
	}
}
