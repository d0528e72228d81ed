/*
 * Shared base for document models, keyed by DataServiceQueryId through BaseEntityModel, holding
 * the localized name plus agenda, state, folder and a metadata string.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;
using ALTEVO.DataService.Contracts.Queries;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentModelBase : BaseEntityModel<DataServiceQueryId>
    {
        /// <summary>
        /// Required applies to data-annotation validation only, so a null name compiles but fails
        /// validation.
        /// </summary>
        [Required]
        public LocalizedValue<string>? Name
        {
            get;
            set;
        }

        public DocumentAgenda? Agenda
        {
            get;
            set;
        }

        public DocumentState? DocumentState
        {
            get;
            set;
        }

        public string? Metadata
        {
            get;
            set;
        }

        public Folder? Folder
        {
            get;
            set;
        }
    }
}
