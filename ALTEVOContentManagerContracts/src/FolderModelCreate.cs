/*
 * Request to create a folder under an optional parent, with optional permissions. Name is Required
 * and Validate yields nothing, so annotations alone decide validity and a null ParentId is
 * accepted.
 */
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;
using ALTEVO.IdentityManager.Primitives.Authorization;

namespace ALTEVO.ContentManager.Contracts
{
    public class FolderModelCreate : IValidatableObject
    {
        [Required]
        public string Name { get; set; }
        public string ParentId { get; set; }
        public DocumentPermissionModelSet Authorization { get; set; }

        public virtual IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            yield break;
        }
    }
}
