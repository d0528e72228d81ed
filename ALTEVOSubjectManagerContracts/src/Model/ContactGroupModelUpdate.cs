/*
 * Editable members of a contact group: a localized name and description plus a note. The creation
 * shape extends this class.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactGroupModelUpdate
    {
		public LocalizedValue<string>? Name { get; set; }
		public LocalizedValue<string>? Description { get; set; }
		public string? Note { get; set; }
	}
}
