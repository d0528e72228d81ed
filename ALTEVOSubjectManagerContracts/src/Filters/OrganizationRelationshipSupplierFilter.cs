/*
 * Criteria for supplier relationships by application code and modification time, with an
 * IncludeInvalid switch that starts false.
 */
namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class OrganizationRelationshipSupplierFilter
	{
		public string? ApplicationCode { get; set; }
		public DateTime? ModifiedFrom { get; set; }
		public bool IncludeInvalid { get; set; } = false;

	}
}
