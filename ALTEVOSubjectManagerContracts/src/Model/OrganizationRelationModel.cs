/*
 * Relation entry that names an organization by id, identification and name, with a validity window
 * and a free-string Type. The obsolete Relations lists use it.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationRelationModel
    {
		public string? Id { get; set; }

		public string? OrganizationId { get; set; }

		public OrganizationIdentificationModel? OrganizationIdentification { get; set; }

		public string? OrganizationName { get; set; }

		public DateTime ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }

		public string? Type { get; set; }
	}
}
