/*
 * Request to rename a file. Name is Required and the Validate hook yields nothing, so annotations
 * are the only check; AppendExtension is a plain flag with no logic here.
 */
using ALTEVO.ContentManager.Contracts.Primitives;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class FileModelRename : IValidatableObject
    {
        [Required]
        public string Name { get; set; }

        public bool AppendExtension { get; set; }

        public virtual IEnumerable<ValidationResult> Validate(System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            yield break;
        }
    }
}
