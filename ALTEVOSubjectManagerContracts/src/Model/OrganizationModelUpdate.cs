/*
 * Editable members of an organization. Validation comes from [Required] on identification and
 * name, and the class is the base of OrganizationModel.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationModelUpdate
    {
		[Required]
		public OrganizationIdentificationModel? OrganizationIdentification { get; set; }

		[Required]
		public string? Name { get; set; }

		public DateTime? DateOfFoundation { get; set; }
		public DateTime? DateOfTermination { get; set; }

		[Obsolete("Use VatIn")]
		public string? TaxId { get; set; }
		public string? VatIn { get; set; }

		public string? CourtFileNumber { get; set; }
		public string? LegalFormId { get; set; }
		/// <summary>
		/// FromTrustedSource is a plain bool, so it reads false when omitted.
		/// </summary>
		public bool FromTrustedSource { get; set; }

        /// <summary>
        /// Collections start as empty lists, so enumerating a fresh instance needs no null check.
        /// </summary>
        public ICollection<AddressModel> Addresses { get; set; } = new List<AddressModel>();
		public ICollection<ContactModel> Contacts { get; set; } = new List<ContactModel>();
		public ICollection<BankAccountModel> BankAccounts { get; set; } = new List<BankAccountModel>();

		[Obsolete("Don't use this property and instead call the OrganizationRelationships endpoint and methods to get or manipulate organization relationships.")]
		public ICollection<OrganizationRelationModel> Relations { get; set; } = new List<OrganizationRelationModel>();

		/// <summary>
		/// Images here are OrganizationImageModel, which carries Id and DownloadUrl, unlike the
		/// creation shape.
		/// </summary>
		public ICollection<OrganizationImageModel> Images { get; set; } = new List<OrganizationImageModel>();
	}
}
