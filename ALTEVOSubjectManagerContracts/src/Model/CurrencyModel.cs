/*
 * Currency entity with a code, a localized name, an integer Number and optional Decimals; its
 * entity members come from BaseEntityModel<string>.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CurrencyModel : BaseEntityModel<string>
	{
		public string? Code { get; set; }
		public LocalizedValue<string>? Name { get; set; }
		public int Number { get; set; }
		public int? Decimals { get; set; }
	}
}
