/*
 * Person picture carried as content type plus optional base64 content; marked Obsolete, so using
 * it raises a compiler warning.
 */
using System;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.SubjectManager.Contracts.Model
{
    [Obsolete("Use person image with type Photo.")]
    public class PersonPictureModel
    {
        [Required]
        public string PersonId { get; set; } = null!;

        [Required]
        public string ContentType { get; set; } = null!;

        public string? ContentBase64Value { get; set; }
    }
}
