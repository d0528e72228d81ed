/*
 * Request to create a file in a folder, with naming, sharing, overwrite and permission options.
 * Validate yields nothing, so the Required attribute on FolderId is the only check; the copy and
 * move requests inherit all of this.
 */
using System.Collections.Generic;
using ALTEVO.ContentManager.Contracts.Primitives;
using System.ComponentModel.DataAnnotations;
using ALTEVO.IdentityManager.Primitives.Authorization;

namespace ALTEVO.ContentManager.Contracts
{
    public class FileModelCreate : IValidatableObject
    {
        public string Name { get; set; }
        public bool AppendExtension { get; set; }

        /// <summary>
        /// Here this is a plain settable flag, independent of SharingType, unlike the computed
        /// IsPublic on FileModelBase.
        /// </summary>
        [System.Obsolete("Prefer use SharingType instead. ('IsPublic: true' means 'SharingType.Public' or 'SharingType.AnyoneWithLink' values)")]
        public bool IsPublic { get; set; }
        public SharingType SharingType { get; set; }
        public bool Overwrite { get; set; }
        [Required]
        public string FolderId { get; set; }
        public bool HiddenForPath { get; set; }

        public DocumentPermissionModelSet Authorization { get; set; }

        public virtual IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            yield break;
        }
    }
}
