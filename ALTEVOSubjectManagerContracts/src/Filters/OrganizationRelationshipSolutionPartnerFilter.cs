/*
 * Criteria for solution-partner relationships by application code and modification time, with an
 * IncludeInvalid switch that starts false.
 */
namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class OrganizationRelationshipSolutionPartnerFilter
	{
		public string? ApplicationCode { get; set; }
		public DateTime? ModifiedFrom { get; set; }
		public bool IncludeInvalid { get; set; } = false;

		/// <summary>
		/// Because this field is static, it is one shared value and is not part of any single
		/// filter instance.
		/// </summary>
		public static readonly string PlatformApplicationCode = "Platform";
	}
}
