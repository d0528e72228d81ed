/*
 * Input for creating an organization: identification, name, dates, tax and court data, legal form,
 * and collections of addresses, contacts, bank accounts, relations and images. Only identification
 * and name are [Required].
 */
using System.ComponentModel.DataAnnotations;
using ALTEVO.SubjectManager.Contracts.Model;

namespace ALTEVO.SubjectManager.Contracts.Model
{
	public class OrganizationModelCreate
	{
		/// <summary>
		/// The creation input has an optional Id; the update shape has no Id member at all.
		/// </summary>
		public string? Id { get; set; }

		[Required]
		public OrganizationIdentificationModel? OrganizationIdentification { get; set; }

		[Required]
		public string? Name { get; set; }

		public DateTime? DateOfFoundation { get; set; }
		public DateTime? DateOfTermination { get; set; }

		/// <summary>
		/// This property is obsolete with a message only, so using it compiles with a warning;
		/// VatIn is the named replacement.
		/// </summary>
		[Obsolete("Use VatIn")]
		public string? TaxId { get; set; }

		public string? VatIn { get; set; }

		public string? CourtFileNumber { get; set; }
		public string? LegalFormId { get; set; }
		public bool FromTrustedSource { get; set; }

        /// <summary>
        /// Collections start as empty lists, so a fresh instance can be enumerated or added to
        /// without a null check. A caller or a JSON null can still set them to null.
        /// </summary>
        public ICollection<AddressModel> Addresses { get; set; } = new List<AddressModel>();
		public ICollection<ContactModel> Contacts { get; set; } = new List<ContactModel>();
		public ICollection<BankAccountModel> BankAccounts { get; set; } = new List<BankAccountModel>();

		[Obsolete("Don't use this property and instead call the OrganizationRelationships endpoint and methods to get or manipulate organization relationships.")]
		public ICollection<OrganizationRelationModel> Relations { get; set; } = new List<OrganizationRelationModel>();

		/// <summary>
		/// Images use the creation image shape here, while the update and read shapes use
		/// OrganizationImageModel, which adds an Id.
		/// </summary>
		public ICollection<OrganizationImageModelCreate> Images { get; set; } = new List<OrganizationImageModelCreate>();
	}
}
