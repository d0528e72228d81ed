/*
 * Input for creating an organization. Id, external entity id, identification number, country, code
 * and name are required. Legal form, dates, tax data, addresses and bank accounts are optional.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class OrganizationModelCreate
    {
        [Required]
        public string Id { get; set; }
        [Required]
        public string ExternalEntityId { get; set; }
        [Required]
        public string IdentificationNumber { get; set; }
        [Required]
        public string CountryCode { get; set; }
        [Required]
        public string Code { get; set; }
        [Required]
        public string Name { get; set; }
        public LegalFormTypeModel LegalForm { get; set; }
        public DateTime? DateOfFoundation { get; set; }
        public DateTime? DateOfTermination { get; set; }
        public string TaxId { get; set; }
        public string VatIn { get; set; }
        public IList<AddressModel> Addresses { get; set; }
        public IList<BankAccountModel> BankAccounts { get; set; }

        /// <summary>
        /// TaxId and VatIn start as empty strings, so they stay non-null unless a caller sets them
        /// to null.
        /// </summary>
        public OrganizationModelCreate()
        {
            TaxId = string.Empty;
            VatIn = string.Empty;
        }
    }
}
