/*
 * Payload announcing a created organization by its id and name, tagged with a DataAccessLevel.
 */
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.SubjectManager.Contracts.Events
{
	public class OrganizationCreated
	{
		public string? OrganizationId { get; set; }
		public string? Name { get; set; }
		public DataAccessLevel AccessLevel { get; set; }
	}
}
