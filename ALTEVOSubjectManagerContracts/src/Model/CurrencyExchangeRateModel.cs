/*
 * Exchange rate from one currency to another as given by a source organization: a decimal Ratio of
 * a given ratio type, a required ValidFrom and a nullable ValidTo. The source organization and
 * both currencies are carried twice, once as codes and once as optional embedded OrganizationModel
 * and CurrencyModelSummary objects.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CurrencyExchangeRateModel : BaseEntityModel<string>
	{
		public string? SourceOrganizationId { get; set; }
		public string? SourceOrganizationCode { get; set; }
		public OrganizationModel? SourceOrganization { get; set; }
		public string? FromCurrencyCode { get; set; }
		public CurrencyModelSummary? FromCurrency { get; set; }
		public string? ToCurrencyCode { get; set; }
		public CurrencyModelSummary? ToCurrency { get; set; }
		public DateTime ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }
		public decimal Ratio { get; set; }

		public CurrencyExchangeRatioType Type { get; set; }
	}
}
