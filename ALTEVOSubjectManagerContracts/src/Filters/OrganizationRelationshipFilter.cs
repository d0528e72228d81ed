/*
 * Criteria for organization relationships by parent, child and relation type code, plus switches
 * for including data and for valid entries only.
 */
namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class OrganizationRelationshipFilter
	{
		public string? ParentOrganizationId { get; set; }

		public string? ChildOrganizationId { get; set; }

		public string? RelationTypeCode { get; set; }

		/// <summary>
		/// This flag is nullable and can stay unset, unlike the two plain bools below, which read
		/// false when omitted.
		/// </summary>
		public bool? ChildOrganizationAsExpression { get; set; }
		public bool IncludeData { get; set; }
		public bool OnlyValid { get; set; }
	}
}
