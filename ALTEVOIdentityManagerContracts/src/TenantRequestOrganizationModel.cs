/*
 * Organization data of a tenant request. CountryCode and IdentificationNumber are required, while
 * Name, LegalFormId, VatIn, PhoneNumber and CourtFileNumber may be null.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.IdentityManager.Contracts
{
    public class TenantRequestOrganizationModel
    {
        [Required]
        /// <summary>
        /// Gets the code of the country of organization address.
        /// </summary>
        public string CountryCode { get; set; }

        [Required]
        public string IdentificationNumber { get; set; }
        public string Name { get; set; }
        public string LegalFormId { get; set; }
        public string VatIn { get; set; }
        public string PhoneNumber { get; set; }
        public string CourtFileNumber { get; set; }
    }
}
