/*
 * Request to publish a dispatch. The source application id and the dispatch id are required, while
 * the authorization is optional here, unlike in the document requests.
 */
using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Dispatch
{
    public class IntegrationDispacthModelPublish
    {
        [Required]
        public string ApplicationSourceId { get; set; }

        [Required]
        public string DispatchId { get; set; }
        public IntegrationAuthorizationModel Authorization { get; set; }
    }
}
