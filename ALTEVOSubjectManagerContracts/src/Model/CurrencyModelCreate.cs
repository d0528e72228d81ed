/*
 * Currency creation input: the localized name from the update shape plus code, number and
 * decimals.
 */
namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CurrencyModelCreate : CurrencyModelUpdate
	{
		public string? Code { get; set; }
		public int Number { get; set; }
		public int? Decimals { get; set; }
	}
}
