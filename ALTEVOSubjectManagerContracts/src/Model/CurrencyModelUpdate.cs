/*
 * Currency update input; only the localized name can be changed through it.
 */
using ALTEVO.Core.Localization;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class CurrencyModelUpdate
    {
		public LocalizedValue<string>? Name { get; set; }
    }
}
