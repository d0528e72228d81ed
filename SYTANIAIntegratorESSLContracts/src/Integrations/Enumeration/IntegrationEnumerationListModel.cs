/*
 * One entry of an enumeration list; Count is nullable, so it may be absent.
 */
namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Enumeration
{
    public class IntegrationEnumerationListModel
    {
        public string Id { get; set; }
        public string Name { get; set; }
        public int? Count { get; set; }
    }
}
