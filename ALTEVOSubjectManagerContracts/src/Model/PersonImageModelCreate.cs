using ALTEVO.SubjectManager.Contracts.Enums;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    /// <summary>
    /// Image references an upload by id instead of carrying the image content.
    /// </summary>
    public class PersonImageModelCreate
    {
        /// <summary>
        /// Typ obrázku
        /// </summary>
        public PersonImageType ImageType { get; set; }

        /// <summary>
        /// Jméno obrázku
        /// </summary>
        public string ImageName { get; set; }

        /// <summary>
        /// Id uploadu
        /// </summary>
        public string ImageUploadId { get; set; }
    }
}
