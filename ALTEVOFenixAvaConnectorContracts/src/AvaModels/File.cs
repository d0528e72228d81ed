/*
 * Holds one file's name, description and content for transfer to AVA, along with its links to the
 * ESS file, the owning document and a file reference. Mappers write through the public setters,
 * and the remaining properties change only through Update.
 */
using ALTEVO.Core.Localization;
using ALTEVO.DataService.Edge.Contracts.DataTypes;

namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class File
    {
        /// <summary>
        /// The field initializer runs before the constructor body, so every new File starts with
        /// ExternalEntityId "ess_soubor"; callers may overwrite it.
        /// </summary>
        private string ExternalEntityIdImplicit = ExternalEntityIdentifier.ess_soubor.ToString();

        public File()
        {
            ExternalEntityId = ExternalEntityIdImplicit;
        }

        public string ExternalEntityId { get; set; }
        public string Name { get; set; }
        public LocalizedValue<string> Description { get; set; }
        public byte[] FileContent { get; set; }
        public string Code { get; private set; }
        public string ExternalId { get; private set; }
        public string EssFileId { get; private set; }
        public DocumentModel EssDocument { get; private set; }
        public FileReference FileReference { get; private set; }

        /// <summary>
        /// Sets all five privately-set properties together, storing nulls as given.
        /// </summary>
        public void Update(string code, string essFileId, string externalId, DocumentModel essDocument, FileReference fileReference)
        {
            Code = code;
            EssFileId = essFileId;
            ExternalId = externalId;
            EssDocument = essDocument;
            FileReference = fileReference;
        }
        /// <summary>
        /// For example, recordId "42", mandantCode "M1" and sourceId "S" give
        /// "ess_soubor|||42|||M1.File.S"; a null or empty mandant or source drops its part, leaving
        /// "ess_soubor|||42".
        /// </summary>
        public static string BuildExternalId(string recordId, string mandantCode, string sourceId = null)
        {
            var ret = ExternalEntityIdentifier.ess_soubor.ToString() + "|||" + recordId;

            if (mandantCode != null && mandantCode != string.Empty)
            {
                ret = ret + "|||" + mandantCode;
            }

            if (!string.IsNullOrEmpty(sourceId))
            {
                ret = ret + ".File." + sourceId;
            }
            
            return ret;
        }
    }
}
