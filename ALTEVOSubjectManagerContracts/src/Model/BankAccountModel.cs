/*
 * Bank account entity with name, IBAN, BBAN and SWIFT values and a validity window; its entity
 * members come from BaseEntityModel<string>.
 */
using ALTEVO.Core.Domain.Contracts;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class BankAccountModel : BaseEntityModel<string>
	{
		public string? Name { get; set; }
		public string? IBAN { get; set; }
		public string? BBAN { get; set; }
		public string? SWIFT { get; set; }

		/// <summary>
		/// [Required] can only reject null, which a DateTime never is, so an omitted value arrives
		/// as DateTime.MinValue.
		/// </summary>
		[Required]
		public DateTime ValidFrom { get; set; }
		public DateTime? ValidTo { get; set; }
	}
}
