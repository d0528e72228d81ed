/*
 * Contact entry with a value of a given contact type, plus an extension that fills a missing
 * contact group id with a fixed default.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public static class ContactModelExtensions
	{
		/// <summary>
		/// Mutates and returns the same instance so calls can be chained: a null, empty or
		/// whitespace ContactGroupId becomes the fixed id, and any other value is kept.
		/// </summary>
		public static ContactModel ValidateContactGroupId(this ContactModel model)
		{
			if (string.IsNullOrWhiteSpace(model.ContactGroupId))
			{
				model.ContactGroupId = "b6cd95c9-c6d4-4e22-bb3f-a7ca614df967";
			}

			return model;
		}
	}

	public class ContactModel
	{
		public string? Id { get; set; }

		[Required]
		public string? Value { get; set; }

		[Required]
		public DateTime ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }

		[Required]
		public string? ContactTypeId { get; set; }
		public string? ContactGroupId { get; set; }
		public string? RoleCode { get; set; }
	}
}
