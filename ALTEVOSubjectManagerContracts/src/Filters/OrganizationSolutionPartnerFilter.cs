/*
 * Criteria for solution partners by organization name, with an IncludeInvalid switch that starts
 * false.
 */
namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class OrganizationSolutionPartnerFilter
	{
		public string? OrganizationName { get; set; }
		public bool IncludeInvalid { get; set; } = false;

	}
}
