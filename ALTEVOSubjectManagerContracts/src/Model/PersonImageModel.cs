using System;
using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    /// <summary>
    /// IsDefault is derived rather than stored.
    /// </summary>
    public class PersonImageModel : PersonImageModelCreate
    {
        /// <summary>
        /// Primary key
        /// </summary>
        public string Id { get; set; }

        /// <summary>
        /// Adresa pro stažení obrázku osoby
        /// </summary>
        public string DownloadUrl { get; set; }

        /// <summary>
        /// Označení zda se jedná o defaultní obrázek
        /// </summary>
        public bool IsDefault => ImageUploadId == Guid.Empty.ToString();
    }
}
