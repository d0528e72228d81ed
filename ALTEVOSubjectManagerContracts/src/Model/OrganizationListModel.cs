/*
 * List projection of an organization: id, identification, code, name, foundation and termination
 * dates, a single picture and registry check info.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationListModel
	{
		public string? Id { get; set; }
		public OrganizationIdentificationModel? OrganizationIdentification { get; set; }
		public string? Code { get; set; }
		public string? Name { get; set; }
		public DateTime? DateOfFoundation { get; set; }
		public DateTime? DateOfTermination { get; set; }
		public OrganizationImageModel? Picture { get; set; }
		public OrganizationRegistryInfoModel? OrganizationRegistryInfo { get; set; }
	}
}
