/*
 * Code-list model for a document state carrying an external id and a mandant code; the constructor
 * starts Code as an empty string.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentStateModel : CodeListItemModel
    {
        public DocumentStateModel()
        {
            Code = string.Empty;
        }

        public string? ExternalId
        {
            get;
            set;
        }
        public string? MandantCode
        {
            get;
            set;
        }
    }
}
