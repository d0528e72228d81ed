/*
 * Read shape of a contact type: id, code, localized name and description, and a StringFormat
 * string.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactTypeModel
    {
		public string? Id { get; set; }
		public string? Code { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public LocalizedValue<string>? Description { get; set; }
		public string? StringFormat { get; set; }
	}
}
