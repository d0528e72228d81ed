/*
 * Criteria for relationship types, either by a string code or by the
 * WellKnownOrganizationRelationshipType enum; both may be null.
 */
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class OrganizationRelationshipTypeFilter
	{
		public string? Code { get; set; }

		public WellKnownOrganizationRelationshipType? RelationType { get; set; }
	}
}
