/*
 * Filter for configuration queries that holds a single StartsWith text value.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Filters
{
    public class ConfigurationFilter
    {
        public string StartsWith { get; set; }
    }
}
