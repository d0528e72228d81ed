using SYTANIA.NEO.CL.Morpheus.Core.Models;
using System;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Folders
{
    /// <summary>
    /// Folder profile read from the filing system. State, holder and owner are free text as
    /// returned.
    /// </summary>
    public class IntegrationProfileFolderModel
    {
        public string SourceFolderId { get; set; }
        public string SourceApplicationId { get; set; }
        public string State { get; set; } //vyrizen, ve vyrizovani
        public string Name { get; set; }
        public string CurrentHolder { get; set; } //aktualni drzitel
        public string CurrentOwner { get; set; } //aktualni vlastnik
        public string FolderNumber { get; set; }
        public string BarCode { get; set; }
        public string EvidenceType { get; set; } // evidence bud analog nebo digital
        /// <summary>
        /// Non-nullable, so if the source gives no date this holds DateTime.MinValue.
        /// </summary>
        public DateTime CreatedOn { get; set; } // datum z NSESSS CreatedOn + časová zona
    }
}
