/*
 * Creation input for a legal form: the read shape without the Id. None of its members carries a
 * validation attribute.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class LegalFormModelCreate
    {

		public string? Code { get; set; }
		public string? CountryCode { get; set; }
		public LocalizedValue<string>? Abbreviation { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public LocalizedValue<string>? Description { get; set; }
	}
}
