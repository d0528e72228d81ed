/*
 * Groups optional metadata about a document, mainly classification codes, attachment count and
 * authorship, together with lists of code-value metadata entries and dispatch records; every
 * member is nullable, so absent values stay null.
 */
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentMetadata
    {
        public string? DocumentOriginTypeCode { get; set; }
        public string? ApplicationCode { get; set; }
        public string? AgendaCode { get; set; }
        public string? SubAgendaCode { get; set; }
        public int? NumberOfAttachments { get; set; }

        public string? Author { get; set; }

        public string? ErmsHolderCode { get; set; }

        public List<DynamicMetadataValueModel>? TypeMetadataValues { get; set; }

        public List<Dispatch>? Dispatches { get; set; }

    }
}
