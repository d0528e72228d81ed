/*
 * Request to create a document in a source application's folder. Data annotations require the
 * application id, the document name, the application folder id and the user's authorization. The
 * folder name, the source folder id and the Erms fields are all optional.
 */
using System.ComponentModel.DataAnnotations;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Documents
{
    public class IntegrationDocumentModelCreate
    {
        [Required]
        public string ApplicationSourceId { get; set; }

        [Required]
        public string DocumentName { get; set; }
        public string FolderName { get; set; }

        [Required]
        public string SourceApplicationFolderId { get; set; }
        public string SourceFolderId { get; set; }
        public string ErmsDocumentTypeId { get; set; }
        public string ErmsDocumentTypeName { get; set; }
        public string ErmsGroupId { get; set; }
        public string ErmsShredModeId { get; set; }
        public string ErmsDocumentForm { get; set; }
        public string ErmsNodeId { get; set; }
        /// <summary>
        /// Marked required, so validation rejects any request that leaves the user out.
        /// </summary>
        [Required]
        public IntegrationAuthorizationModel Authorization { get; set; }
    }
}
