/*
 * Request to publish a document; all four members, including the user authorization, are marked
 * required.
 */
using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Documents
{
    public class IntegrationDocumentModelPublish
    {
        [Required]
        public string ApplicationSourceId { get; set; }

        [Required]
        public string SourceDocumentId { get; set; }

        [Required]
        public string DocumentId { get; set; }

        [Required]
        public IntegrationAuthorizationModel Authorization { get; set; }
    }
}
