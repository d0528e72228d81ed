/*
 * Models a folder whose ExternalEntityId defaults to the ess_spis prefix, and builds folder
 * external ids from folder, mandant and source ids.
 */
using ALTEVO.Core.Domain;
using ALTEVO.Core.Localization;
namespace ALTEVO.FenixAvaConnector.Contracts.AvaModels
{
    public class Folder
    {
        /// <summary>
        /// Computed once from the enum member name, when the type is first used.
        /// </summary>
        static string ExternalEntityIdImplicit = ExternalEntityIdentifier.ess_spis.ToString();

        public Folder()
        {
            ExternalEntityId = ExternalEntityIdImplicit;
        }
        public string ExternalEntityId { get; set; }
        public string Code { get; set; }
        public LocalizedValue<string> Description { get; set; }
        public LocalizedValue<string> Name { get; set; }
        public string Metadata { get; set; }
        public Folder Parent { get; set; }
        public string EssFolderId { get; set; }
        public string ReferenceId { get; set; }

        /// <summary>
        /// Example: ("42", "M1", "abc") gives "ess_spis|||42|||M1.Folder.abc". A null or empty
        /// mandantCode drops its segment, giving "ess_spis|||42.Folder.abc". A null or empty
        /// sourceId drops the .Folder part.
        /// </summary>
        public static string BuildExternalId(string folderId, string mandantCode, string sourceId = null)
        {
            string externalId = ExternalEntityIdImplicit + "|||" + folderId;

            if (mandantCode != null && mandantCode != string.Empty)
            {
                externalId += "|||" + mandantCode;
            }

            if (!string.IsNullOrEmpty(sourceId))
            {
                externalId += ".Folder." + sourceId;
            }
            return externalId;
        }



    }
}
