using System;

namespace SYTANIA.IntegratorESSL.Contracts.Integrations.Documents
{
    /// <summary>
    /// Document profile read from the filing system. Attachment counts are kept as strings exactly
    /// as received.
    /// </summary>
    public class IntegrationProfileDocumentModel
    {
        public string SourceDocumentId { get; set; }
        public string SourceApplicationId { get; set; }
        /// <summary>
        /// Non-nullable, so an unset date reads as DateTime.MinValue.
        /// </summary>
        public DateTime CreatedOn { get; set; } // datum z NSESSS CreatedOn + časová zona
        public string Form { get; set; } //Forma
        public string Name { get; set; }

        public string State { get; set; } //vyrizen, ve vyrizovani
        public string CurrentOwner { get; set; } //aktualni vlastnik
        public string DocumentNumber { get; set; }
        public string FolderNumber { get; set; }
        public string NumberOfAttachmentsSheets { get; set; } //poctu priloh stran, STI
        public string NumberOfAttachments { get; set; } //poctu priloh, SP
        public string CurrentHolder { get; set; } //aktualni drzitel
    }
}
