/*
 * Represents a document state as a code-list item, translating between a short code such as ACTIVE
 * and a long type string for four states: created, in progress, active and inactive. The
 * constructors settle on a type string first and then fill Name and Description from the static
 * switches, which localize into Czech and English. BuildExternalId checks a code and composes a
 * pipe-separated identifier with optional mandant and source segments.
 */
using ALTEVO.Core.Localization;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class DocumentState : CodeListItem
    {
        /// <summary>
        /// Leaves all properties at their defaults, including TypeId.
        /// </summary>
        public DocumentState() { }

        /// <summary>
        /// Builds the created state; every property comes from one fixed type string, so they
        /// cannot disagree.
        /// </summary>
        public DocumentState(string essReferenceNumber, string essValueId)
        {
            const string typeId = "DocumentState.Created.daec035e-2f93-4787-a93e-d43de3829e4d";

            TypeId = typeId;
            Name = GetDocumentStateName(typeId);
            Description = GetDocumentStateDescription(typeId);
            Code = GetDocumentStateCode(typeId);
        }

        /// <summary>
        /// Unknown codes throw ArgumentOutOfRangeException from GetDocumentStateFromCode before any
        /// property is set; Code keeps the argument, which for accepted input equals what
        /// GetDocumentStateCode would return.
        /// </summary>
        public DocumentState(string documentStateCode)
        {
            var documentStateType = GetDocumentStateFromCode(documentStateCode);

            TypeId = documentStateType;
            Name = GetDocumentStateName(documentStateType);
            Description = GetDocumentStateDescription(documentStateType);
            Code = documentStateCode;
        }

        #region === základní atributy ===

        public string TypeId { get; set; }

        #endregion

        #region === statické metody ===

        /// <summary>
        /// The name, description and code lookups all key on the long type string and throw on
        /// anything else, including a short code.
        /// </summary>
        public static LocalizedValue<string> GetDocumentStateName(string documentState)
        {
            return documentState switch
            {
                "DocumentState.Created.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Pořízeno"), ("en-US", "Created")),

                "DocumentState.Inprogress.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Ve zpracování"), ("en-US", "In Progress")),

                "DocumentState.Active.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Aktivní"), ("en-US", "Active")),

                "DocumentState.Inactive.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Neaktivní"), ("en-US", "Inactive")),

                _ => throw new ArgumentOutOfRangeException(nameof(documentState), documentState, null)
            };
        }

        public static LocalizedValue<string> GetDocumentStateDescription(string documentState)
        {
            return documentState switch
            {
                "DocumentState.Created.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Dokument ve stavu pořizování"), ("en-US", "Document in creation state")),

                "DocumentState.Inprogress.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Dokument je v dílčím zpracování (čeká na doplnění, na schválení…)"),
                    ("en-US", "Document is in partial processing, waiting for completion, approval...")),

                "DocumentState.Active.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Dokument je schválen a používá se v organizaci"),
                    ("en-US", "Document is approved and used in the organization")),

                "DocumentState.Inactive.daec035e-2f93-4787-a93e-d43de3829e4d" => new LocalizedValue<string>(
                    ("cs-CZ", "Dokument není aktivně používán"),
                    ("en-US", "Document is not actively used")),

                _ => throw new ArgumentOutOfRangeException(nameof(documentState), documentState, null)
            };
        }

        /// <summary>
        /// Inverse of GetDocumentStateFromCode over the four states; for example the Active type
        /// string gives ACTIVE, and ACTIVE maps back to it.
        /// </summary>
        public static string GetDocumentStateCode(string documentState)
        {
            return documentState switch
            {
                "DocumentState.Created.daec035e-2f93-4787-a93e-d43de3829e4d" => "CREATED",
                "DocumentState.Inprogress.daec035e-2f93-4787-a93e-d43de3829e4d" => "INPROGRESS",
                "DocumentState.Active.daec035e-2f93-4787-a93e-d43de3829e4d" => "ACTIVE",
                "DocumentState.Inactive.daec035e-2f93-4787-a93e-d43de3829e4d" => "INACTIVE",
                _ => throw new ArgumentOutOfRangeException(nameof(documentState), documentState, null)
            };
        }

        public static string GetDocumentStateFromCode(string documentStateCode)
        {
            return documentStateCode switch
            {
                "CREATED" => "DocumentState.Created.daec035e-2f93-4787-a93e-d43de3829e4d",
                "INPROGRESS" => "DocumentState.Inprogress.daec035e-2f93-4787-a93e-d43de3829e4d",
                "ACTIVE" => "DocumentState.Active.daec035e-2f93-4787-a93e-d43de3829e4d",
                "INACTIVE" => "DocumentState.Inactive.daec035e-2f93-4787-a93e-d43de3829e4d",
                _ => throw new ArgumentOutOfRangeException(nameof(documentStateCode), documentStateCode, null)
            };
        }

        /// <summary>
        /// For example (ACTIVE, M1, 7) gives document_state_type_fx|||ACTIVE|||M1.DocumentState.7,
        /// and (ACTIVE, null, null) gives document_state_type_fx|||ACTIVE.
        /// </summary>
        public static string BuildExternalId(string documentStateCode, string mandantCode, string? sourceId = null)
        {
            // The lookup checks the code: an unknown code throws here and no id is built, and
            // unlike the agenda version there is no fallback to the type string.
            var enDocumentState = GetDocumentStateFromCode(documentStateCode);

            var externalId = "document_state_type_fx" + "|||" + documentStateCode;
            // Null and empty mandant codes both skip the mandant segment.
            if (mandantCode != null && mandantCode != string.Empty)
            {
                externalId += "|||" + mandantCode;
            }
            if (!string.IsNullOrEmpty(sourceId))
            {
                externalId += ".DocumentState." + sourceId;
            }
            return externalId;
        }


        #endregion
    }
}
