/*
 * A picture given as a required content type and base64 text content.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.ComponentModel.DataAnnotations;

    public class PersonPictureModel
    {
        [Required]
        public string ContentType { get; set; }
        public string ContentBase64Value { get; set; }
    }
}
