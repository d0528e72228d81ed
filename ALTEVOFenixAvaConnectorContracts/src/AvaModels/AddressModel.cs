/*
 * Carries the same address fields as Address on a BaseEntityModel<string>, but holds the address
 * type as a nested AddressTypeModel object instead of a TypeId string, so converting between the
 * two forms must map Type to TypeId and back.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Adresa.
    /// </summary>
    public class AddressModel : BaseEntityModel<string>
    {
        #region Properties
        public string OptionalDescription { get; set; }

        public string StreetName { get; set; }

        public string HouseNumber { get; set; }

        public string RegistryNumber { get; set; }

        public string City { get; set; }

        public string PostalCode { get; set; }

        public string ZipCode { get; set; }

        public string CountryCode { get; set; }

        public AddressTypeModel Type { get; set; }
        #endregion
    }
}
