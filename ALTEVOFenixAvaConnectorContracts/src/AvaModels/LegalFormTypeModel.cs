/*
 * Code-list model for legal form types. It starts with an empty Code and adds an external id and a
 * mandant code.
 */
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class LegalFormTypeModel : CodeListItemModel
    {
        public LegalFormTypeModel()
        {
            Code = string.Empty;
        }
        public string ExternalId { get; set; }

        public string MandantCode { get; set; }

    }
}
