/*
 * Payload for an updated organization, with the same shape as the creation payload: id, name and
 * DataAccessLevel.
 */
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.SubjectManager.Contracts.Events
{
    public class OrganizationUpdated
	{
		public string? OrganizationId { get; set; }
		public string? Name { get; set; }
		public DataAccessLevel AccessLevel { get; set; }
	}
}
