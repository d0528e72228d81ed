/*
 * Organization entity whose ExternalEntityId defaults to the kdf_ekosub prefix and whose Code is
 * derived from identification number and country.
 */
using ALTEVO.Core.Domain;
using System.Security.Claims;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class Organization : BaseEntity<string>
    {
        /// <summary>
        /// Field initializers run before either constructor body, so both constructors see this
        /// value. A later set of ExternalEntityId replaces it.
        /// </summary>
        private string ExternalEntityIdImplicit = ExternalEntityIdentifier.kdf_ekosub.ToString();

        public Organization()
        {
            ExternalEntityId = ExternalEntityIdImplicit;
        }

        public Organization(string id, ClaimsPrincipal user) : base(id, user)
        {
            ExternalEntityId = ExternalEntityIdImplicit;
        }

        /// <summary>
        /// Recomputed on each read. For example, "12345678" and "CZ" give "12345678|CZ". If either
        /// part is null or empty, Code is null.
        /// </summary>
        public string Code => !string.IsNullOrEmpty(IdentificationNumber) && !string.IsNullOrEmpty(ISOCountry) ? IdentificationNumber + "|" + ISOCountry : null;
        public string IdentificationNumber { get; set; }
        public string ISOCountry { get; set; }
        public string Name { get; set; }
        public string TaxId { get; set; }
        public string VatIn { get; set; }
        public LegalFormType LegalForm { get; set; }
        public IList<Address> Addresses { get; set; }
        public string ExternalEntityId { get; set; }
        public IList<BankAccount> BankAccounts { get; set; }
    }
}
