/*
 * Full query model for an organization. It adds identification, country, tax and VAT data, legal
 * form, addresses, bank accounts and external, mandant and Fenix ids to the inherited Code.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.DataService.Contracts.Queries;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class OrganizationModel : OrganizationModelBase
    {
        /// <summary>
        /// With [Required], validation fails on null and, by default, on empty strings, for this
        /// member and the other marked members.
        /// </summary>
        [Required]
        public string IdentificationNumber { get; set; }
        [Required]
        public string CountryCode { get; set; }
        [Required]
        public string Name { get; set; }
        public DateTime? DateOfFoundation { get; set; }
        public DateTime? DateOfTermination { get; set; }
        public string TaxId { get; set; }
        public string VatIn { get; set; }
        public LegalFormTypeModel LegalForm { get; set; }
        public string ExternalId { get; set; }
        public string MandantCode { get; set; }
        public IList<AddressModel> Addresses { get; set; }
        public IList<BankAccountModel> BankAccounts { get; set; }
        public string FenixId { get; set; }
    }
}
