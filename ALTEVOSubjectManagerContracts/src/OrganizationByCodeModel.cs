/*
 * Organization summary with name, legal form code and name, identification number, VAT id, address
 * and validity start. It can be built either by constructor or through setters.
 */
using ALTEVO.SubjectManager.Contracts.Model;
using System.ComponentModel.DataAnnotations;


namespace ALTEVO.SubjectManager.Contracts
{
	public class OrganizationByCodeModel
	{
		/// <summary>
		/// The constructor sets four members only; VatIn, Address and ValidFrom stay null.
		/// </summary>
		public OrganizationByCodeModel(string organizationName, string legalFormCode, string legalFormName, string organizationIdentificationNumber)
		{
			OrganizationName = organizationName;
			LegalFormCode = legalFormCode;
			LegalFormName = legalFormName;
			OrganizationIdentificationNumber = organizationIdentificationNumber;
		}

		/// <summary>
		/// The parameterless constructor serves serializers and object initializers, and it leaves
		/// OrganizationName null despite its non-nullable type.
		/// </summary>
		public OrganizationByCodeModel()
		{
		}

		/// <summary>
		/// null! only silences nullable warnings; [Required] is what rejects a missing, empty or
		/// whitespace name at validation.
		/// </summary>
		[Required]
		public string OrganizationName { get; set; } = null!;
		public string? LegalFormCode { get; set; }
		public string? LegalFormName { get; set; }
		public string? OrganizationIdentificationNumber { get; set; }
		public string? VatIn { get; set; }
		public AddressModel? Address { get; set; }
		public DateTime? ValidFrom { get; set; }
	}
}
