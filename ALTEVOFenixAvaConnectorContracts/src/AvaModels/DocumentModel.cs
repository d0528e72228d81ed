/*
 * Full document model that adds a localized description, a publication date and several
 * identifiers linking it to external records and a mandant to the shared base; all additions are
 * nullable and carry no logic.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentModel : DocumentModelBase
    {
        public LocalizedValue<string>? Description
        {
            get;
            set;
        }

        public DateTime? PublicationDate
        {
            get;
            set;
        }

        public string? ExternalId
        {
            get;
            set;
        }

        public string? ReferenceId
        {
            get;
            set;
        }

        public string? MandantCode
        {
            get;
            set;
        }

        public string? FenixId
        {
            get;
            set;
        }
    }
}
