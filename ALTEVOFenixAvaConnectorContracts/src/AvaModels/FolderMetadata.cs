/*
 * Groups codes for a folder's type, application, agenda and holder. It also holds a list of
 * dynamic metadata values, which is null until assigned.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class FolderMetadata
    {
        public string FolderTypeCode { get; set; }
        public string ApplicationCode { get; set; }
        public string AgendaCode { get; set; }
        public string SubAgendaCode { get; set; }
        public string Author { get; set; }
        public string ErmsHolderCode { get; set; }
        public List<DynamicMetadataValueModel> TypeMetadataValues { get; set; }

    }
}
