/*
 * Query filter for connected applications; Types and States are each held as a single string
 * rather than a list.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Filters
{
    public class ConnectedApplicationFilter
    {
        public string Name { get; set; }
        public string Code { get; set; }
        public string Types { get; set; }
        public string States { get; set; }
    }
}
