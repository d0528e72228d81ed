/*
 * Payload for an updated person, with the same shape as the creation payload: id, structured name
 * and email.
 */
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Contracts.Events
{
	public class PersonUpdated
	{
		public string? PersonId { get; set; }

		public PersonNameModel? Name { get; set; }

		public string? Email { get; set; }
	}
}
