/*
 * Payload announcing a deleted person; it carries only the person id.
 */
namespace ALTEVO.SubjectManager.Contracts.Events
{
	public class PersonDeleted
	{
		public string? PersonId { get; set; }
	}
}
