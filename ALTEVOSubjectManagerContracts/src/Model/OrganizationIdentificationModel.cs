/*
 * Organization identification made of a number and a country code. Both are [Required], so each is
 * rejected when null, empty or whitespace.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationIdentificationModel
    {
		[Required]
		public string? Number { get; set; }
		[Required]
		public string? CountryCode { get; set; }
	}
}
