/*
 * Query-side folder shape keyed by DataServiceQueryId. Unlike Folder, it carries ExternalId
 * directly, and its Parent is a Folder rather than a FolderModel.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;
using ALTEVO.DataService.Contracts.Queries;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class FolderModel : BaseEntityModel<DataServiceQueryId>
    {
        public string Code { get; set; }
        public LocalizedValue<string> Description { get; set; }
        public LocalizedValue<string> Name { get; set; }
        public string Metadata { get; set; }
        public Folder Parent { get; set; }
        public string ExternalId { get; set; }
        public string ReferenceId { get; set; }
    }
}
