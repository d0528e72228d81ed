/*
 * Flat country row for lists. Unlike CountryModelCreate, its Name is a plain string and it has no
 * UsageFlags.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CountryListModel
	{
		public string? Id { get; set; }
		public string? Alpha2Code { get; set; }
		public string? Alpha3Code { get; set; }
		public string? NumericCode { get; set; }
		public string? Name { get; set; }
		public int? Position { get; set; }
		public DateTime ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }
		public string? TelephoneCallingCode { get; set; }
	}
}
