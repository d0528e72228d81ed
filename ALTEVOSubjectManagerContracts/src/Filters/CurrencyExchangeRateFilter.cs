/*
 * Query criteria for currency exchange rates by source organization, ratio type, currency pair and
 * latest date.
 */
using ALTEVO.SubjectManager.Contracts.Enums;
using System.ComponentModel;

namespace ALTEVO.SubjectManager.Contracts.Filters
{
	public class CurrencyExchangeRateFilter
	{
		public string? SourceOrganizationId { get; set; }
		public string? SourceOrganizationCode { get; set; }
		public CurrencyExchangeRatioType? Type { get; set; }
		public string? FromCurrencyCode { get; set; }
		public string? ToCurrencyCode { get; set; }
		public DateTime? UpToLatestDate { get; set; }

		/// <summary>
		/// The initializer, not [DefaultValue], is what makes a new filter start at true;
		/// [Obsolete] without arguments only makes uses a compiler warning.
		/// </summary>
		[Obsolete]
		[DefaultValue(true)]
		public bool OnlyValid { get; set; } = true;
	}
}
