/*
 * Input for creating a country. The three code strings are [Required], so validation rejects them
 * when they are null, empty or whitespace.
 */
using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    public class CountryModelCreate
	{
		[Required]
		public string? Alpha2Code { get; set; }

		[Required]
		public string? Alpha3Code { get; set; }

		[Required]
		public string? NumericCode { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public int? Position { get; set; }
		/// <summary>
		/// ValidFrom is not required, and because it is a DateTime it arrives as DateTime.MinValue
		/// when omitted.
		/// </summary>
		public DateTime ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }
		public string? TelephoneCallingCode { get; set; }
		public ICollection<string>? UsageFlags { get; set; }
	}
}
