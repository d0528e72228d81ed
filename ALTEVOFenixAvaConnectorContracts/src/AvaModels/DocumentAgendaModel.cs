/*
 * Code-list model for a document agenda carrying an external id and a mandant code; the
 * constructor starts Code as an empty string rather than null.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentAgendaModel : CodeListItemModel
    {
        public DocumentAgendaModel()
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
