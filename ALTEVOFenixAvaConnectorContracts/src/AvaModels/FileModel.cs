/*
 * Shapes a file record for data-service queries, linking it to its document, content reference and
 * localized name.
 */
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Localization;
using ALTEVO.DataService.Contracts.Queries;
using ALTEVO.DataService.Edge.Contracts.DataTypes;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class FileModel : BaseEntityModel<DataServiceQueryId>
    {
        [Required]
        public string Code { get; set; }
        [Required]
        public DocumentModel Document { get; set; }
        [Required]
        public FileReference FileContent { get; set; }
        /// <summary>
        /// [Required] on a nullable decimal makes validation fail when no length is given. A plain
        /// decimal would read 0 instead and pass.
        /// </summary>
        [Required]
        public decimal? FileContentLength { get; set; }
        [Required]
        public LocalizedValue<string> Name { get; set; }
        public string ExternalId { get; set; }
        public string ReferenceId { get; set; }
    }
}
