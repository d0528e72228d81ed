/*
 * Result of integrating a document: the document's number, its source id, and the ids and number
 * of the folder it lies in. All five are marked required.
 */
using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Documents
{
    public class IntegrationDocumentModelResult
    {
        [Required]
        public string DocumentNumber { get; set; }
        [Required]
        public string SourceDocumentId { get; set; }
        [Required]
        public string SourceFolderId { get; set; }
        [Required]
        public string SourceApplicationFolderId { get; set; }
        [Required]
        public string FolderNumber { get; set; }
    }
}
