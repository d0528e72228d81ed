/*
 * Exchange-rate update input: only the validity window and the Ratio can be edited through it.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CurrencyExchangeRateModelUpdate
    {
        public DateTime ValidFrom { get; set; }
        public DateTime? ValidTo { get; set; }
        public decimal Ratio { get; set; }
    }
}
