/*
 * Payload for a changed organization relationship that names both the relationship and its data
 * record, tagged with a DataAccessLevel.
 */
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.SubjectManager.Contracts.Events
{
    public class OrganizationRelationshipChanged
	{
		public string? OrganizationRelationshipId { get; set; }
		public string? OrganizationRelationshipDataId { get; set; }
		public DataAccessLevel AccessLevel { get; set; }
	}
}
