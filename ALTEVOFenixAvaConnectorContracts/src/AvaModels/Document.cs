using System.Security.Claims;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Localization;
using Newtonsoft.Json;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    /// <summary>
    /// Dokument.
    /// </summary>
    public class Document : BaseEntity<string>
    {
        #region Fields
        /// <summary>
        /// Initialised before any constructor body runs, so both constructors can copy it.
        /// </summary>
        private string ExternalEntityIdImplicit = ExternalEntityIdentifier.ess_dokument.ToString();
        #endregion
        #region Constructors
        public Document() : base()
        {
            // Marks every new document with the ess_dokument entity identifier.
            ExternalEntityId = ExternalEntityIdImplicit;
        }

        public Document(string id, ClaimsPrincipal user) : base(id, user)
        {
            ExternalEntityId = ExternalEntityIdImplicit;
        }
        #endregion

        #region Properties
        public string ExternalEntityId { get; set; }
        
        /// <summary>
        /// Description of document,
        /// </summary>
        public LocalizedValue<string> Description { get; set; }

        /// <summary>
        /// Name of document.
        /// </summary>
        public LocalizedValue<string> Name { get; set; }

        /// <summary>
        /// Publication date.
        /// </summary>
        public DateTime? PublicationDate { get; set; }

        /// <summary>
        /// Internal number.
        /// </summary>
        public string ReferenceNumber { get; set; }

        /// <summary>
        /// Creator - clerk ID.
        /// </summary>
        public int? UserId { get; set; }

        /// <summary>
        /// Agenda.
        /// </summary>
        public DocumentAgenda Agenda { get; set; }

        /// <summary>
        /// Document state (eg. in check, canceled etc.)
        /// </summary>
        public DocumentState DocumentState { get; set; }

        /// <summary>
        /// Additional metadata.
        /// </summary>
        public string Metadata { get; set; }

        /// <summary>
        /// Folder.
        /// </summary>
        public Folder Folder { get; set; }
        #endregion

        #region Methods
        /// <summary>
        /// Build external ID (ess_dokument|||RecordID|||mandantCode.Document.sourceId).
        /// </summary>
        /// <param name="recordId"></param>
        /// <param name="mandantCode"></param>
        /// <param name="sourceId"></param>
        /// <returns>Id.</returns>
        public static string BuildExternalId(string recordId, string mandantCode, string? sourceId = null)
        {
            // Example: recordId "42", mandantCode "ABC", sourceId "7" gives
            // "ess_dokument|||42|||ABC.Document.7".
            var id = ExternalEntityIdentifier.ess_dokument.ToString() + "|||" + recordId;

            // A null or empty mandant code omits the whole "|||mandant" segment, so the result
            // becomes "ess_dokument|||42".
            if (mandantCode != null && mandantCode != string.Empty)
            {
                id = id + "|||" + mandantCode;
            }

            // The source suffix is added even without a mandant code, for example
            // "ess_dokument|||42.Document.7".
            if (!string.IsNullOrEmpty(sourceId))
            {
                id = id + "." + nameof(Document) + "." + sourceId;
            }

            return id;
        }
        #endregion
    }
}
