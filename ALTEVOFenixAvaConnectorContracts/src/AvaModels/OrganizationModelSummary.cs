/*
 * Short organization view with identification number, country code and name, and no validation
 * attributes.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class OrganizationModelSummary : OrganizationModelBase
    {
        public string IdentificationNumber { get; set; }
        public string CountryCode { get; set; }
        public string Name { get; set; }
    }
}
