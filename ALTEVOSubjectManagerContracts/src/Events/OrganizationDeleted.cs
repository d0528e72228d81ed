/*
 * Payload announcing a deleted organization; only the id and the DataAccessLevel travel, with no
 * name.
 */
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.SubjectManager.Contracts.Events
{
	public class OrganizationDeleted
	{
		public string? OrganizationId { get; set; }
		public DataAccessLevel AccessLevel { get; set; }
	}
}
