/*
 * Editable members of a contact type; Id and Code are not part of this shape.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class ContactTypeModelUpdate
    {
		public LocalizedValue<string>? Name { get; set; }
		public LocalizedValue<string>? Description { get; set; }
		public string? StringFormat { get; set; }
	}
}
