/*
 * Flat exchange-rate summary: the rate members of CurrencyExchangeRateModel with an explicit Id
 * and without the embedded organization and currency objects.
 */
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CurrencyExchangeRateModelSummary
    {
		public string? Id { get; set; }
		public string? SourceOrganizationId { get; set; }
		public string? SourceOrganizationCode { get; set; }
		public string? FromCurrencyCode { get; set; }
		public string? ToCurrencyCode { get; set; }
		public DateTime ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }
		public decimal Ratio { get; set; }

		public CurrencyExchangeRatioType Type { get; set; }
	}
}
