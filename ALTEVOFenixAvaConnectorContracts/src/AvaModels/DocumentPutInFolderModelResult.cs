/*
 * Result of placing a document in a folder, reporting document and folder numbers together with
 * source-side document, folder and application-folder ids, all optional strings.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentPutInFolderModelResult
    {
        public string? DocumentNumber
        {
            get;
            set;
        }

        public string? SourceDocumentId
        {
            get;
            set;
        }

        public string? SourceFolderId
        {
            get;
            set;
        }

        public string? SourceApplicationFolderId
        {
            get;
            set;
        }

        public string? FolderNumber
        {
            get;
            set;
        }
    }
}
