/*
 * Request to move a file. It reuses every create field and adds a target access level, with the
 * obsolete TargetAccess kept as a separate property. Validate passes straight to the base, which
 * yields nothing, so only annotations such as the Required FolderId apply.
 */
using System;
using System.Collections.Generic;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.ContentManager.Contracts
{
    public class FileModelMove : FileModelCreate
    {
        /// <summary>
        /// Use <see cref="TargetAccessLevel"/> instead
        /// </summary>
        [Obsolete("Prefer use AllowedAccessLevel property")]
        public ContentAccess TargetAccess { get; set; }
        public DataAccessLevel TargetAccessLevel { get; set; }

        public override IEnumerable<System.ComponentModel.DataAnnotations.ValidationResult> Validate(System.ComponentModel.DataAnnotations.ValidationContext validationContext)
        {
            return base.Validate(validationContext);
        }
    }
}
