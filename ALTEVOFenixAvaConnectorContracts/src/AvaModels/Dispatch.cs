/*
 * Plain data holder pairing an optional dispatch identifier with an optional state code.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{

    public class Dispatch
    {
        public string? Id { get; set; }
        public string? StateCode { get; set; }

    }
}
