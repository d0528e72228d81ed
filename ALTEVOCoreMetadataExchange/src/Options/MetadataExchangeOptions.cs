/*
 * Fluent configuration of this service's name, the codes it requests from other services, and the
 * codes it answers. The request publisher and both consumers read it.
 */
using System.Collections.Generic;

namespace ALTEVO.Core.MetadataExchange.Options
{
    public class MetadataExchangeOptions
    {
        public string HostService { get; private set; }
        public List<MetadataCode> RequestMetadata { get; private set; }
        public List<string> AcceptableRequestMetadata { get; private set; }

        public MetadataExchangeOptions()
        {
            RequestMetadata = new List<MetadataCode>();
            AcceptableRequestMetadata = new List<string>();
        }

        public MetadataExchangeOptions SetHostService(string hostService)
        {
            HostService = hostService;
            return this;
        }

        /// <summary>
        /// HostService is read at call time, so SetHostService must come first; otherwise the
        /// entry's source stays null even if the host service is set later.
        /// </summary>
        public MetadataExchangeOptions AddRequestMetadata(string targetService, string metadataCode)
        {
            var metadataRequest = new MetadataCode(HostService, targetService, metadataCode);
            RequestMetadata.Add(metadataRequest);
            return this;
        }

        public MetadataExchangeOptions AddAcceptableRequestMetadata(string metadataCode)
        {
            // Duplicates are kept but do not change the result of the Contains check.
            AcceptableRequestMetadata.Add(metadataCode);
            return this;
        }
    }
}
