/*
 * Payload announcing a deleted organization relationship by its id, tagged with a DataAccessLevel.
 */
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.SubjectManager.Contracts.Events
{
	public class OrganizationRelationshipDeleted
	{
		public string? OrganizationRelationshipId { get; set; }
		public DataAccessLevel AccessLevel { get; set; }
    }
}
