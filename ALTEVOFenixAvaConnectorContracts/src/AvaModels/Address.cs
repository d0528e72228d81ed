/*
 * Holds a string-keyed address entity with street, number, city, postal and country fields as
 * plain strings. Unlike AddressModel, it refers to its type only through the TypeId string, which
 * the constructor presets to a fixed default.
 */
using ALTEVO.Core.Domain;
using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Adresa.
    /// </summary>
    public class Address : BaseEntity<string>
    {
        #region Constructors
        public Address()
        {
            TypeId = "Main.AddressType.00000000-0000-0000-0000-000000000000";
        }
        #endregion

        #region Properties
        public string OptionalDescription { get; set; }

        public string StreetName { get; set; }

        public string HouseNumber { get; set; }

        public string RegistryNumber { get; set; }

        public string City { get; set; }

        public string PostalCode { get; set; }

        public string ZipCode { get; set; }

        public string CountryCode { get; set; }

        public string TypeId { get; set; }
        #endregion
    }
}
