/*
 * Holds one configured request: the requesting service, the service asked, and the metadata code;
 * only the code can be changed after construction.
 */
namespace ALTEVO.Core.MetadataExchange
{
    public class MetadataCode
    {
        public string SourceService { get; private set; }
        public string TargetService { get; private set; }
        public string Code { get; set; }

        public MetadataCode(string sourceService, string targetService, string code)
        {
            SourceService = sourceService;
            TargetService = targetService;
            Code = code;
        }
    }
}
