/*
 * Read shape of a contact group: id, code, owning application code, localized name and
 * description, and a free note.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactGroupModel
    {
		public string? Id { get; set; }
		public string? Code { get; set; }
		public string? ApplicationCode { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public LocalizedValue<string>? Description { get; set; }
		public string? Note { get; set; }
    }
}
