/*
 * Lighter variant of the document model that adds only a localized description to the base.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentModelSummary : DocumentModelBase
    {
        public LocalizedValue<string>? Description
        {
            get;
            set;
        }
    }
}
