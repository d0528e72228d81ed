/*
 * Payload announcing a created person with an id, a structured name and an email, any of which may
 * be null.
 */
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Contracts.Events
{
	public class PersonCreated
	{
		public string? PersonId { get; set; }

		public PersonNameModel? Name { get; set; }

		public string? Email { get; set; }
	}
}
