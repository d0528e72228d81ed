/*
 * Read shape of a legal form tied to a country code: id, code, and a localized abbreviation, name
 * and description.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class LegalFormModel
    {
		public string? Id { get; set; }

		public string? Code { get; set; }

		public string? CountryCode { get; set; }
		public LocalizedValue<string>? Abbreviation { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public LocalizedValue<string>? Description { get; set; }
	}
}
