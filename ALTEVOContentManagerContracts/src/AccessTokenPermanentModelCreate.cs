/*
 * Describes a request for a token bound to a single file and validates it through
 * IValidatableObject. Unlike the time-limited request, it sets no upper bound on lifetime and
 * allows ExpiresOn to stay null.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Collections.Generic;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.ContentManager.Contracts
{
    public class AccessTokenPermanentModelCreate : IValidatableObject
    {
        /// <summary>
        /// Use <see cref="AllowedAccessLevel"/> instead
        /// </summary>
        [Obsolete("Prefer use AllowedAccessLevel property")]
        public ContentAccess AllowedAccess { get; set; }
        public DataAccessLevel AllowedAccessLevel { get; set; }
        public string FileId { get; set; }
        public DateTime? ExpiresOn { get; set; }
        public virtual System.Collections.Generic.IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            // A null or empty FileId fails, while a whitespace-only one passes.
            if (string.IsNullOrEmpty(FileId))
            {
                yield return new ValidationResult("File must be defined.", [nameof(FileId)]);
            }

            var utcNow = DateTime.UtcNow;
            // A null ExpiresOn makes the lifted comparison false, so it passes; only a set value
            // in the past yields an error.
            if (ExpiresOn < utcNow)
            {
                yield return new ValidationResult("ExpiresOn must be defined in future.", [nameof(ExpiresOn)]);
            }
        }
    }
}
