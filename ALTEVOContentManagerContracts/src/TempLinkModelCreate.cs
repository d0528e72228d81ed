/*
 * Describes a request for a temporary link to one file and validates it through
 * IValidatableObject. A file must be named, a set ExpiresOn must not be in the past, and exactly
 * one of ExpiresOn or ExpiresIn must be given. No upper lifetime bound is checked here.
 */
using System;
using System.Collections.Generic;
using System.ComponentModel.DataAnnotations;

namespace ALTEVO.ContentManager.Contracts
{
    public class TempLinkModelCreate : IValidatableObject
    {
        public string FileId { get; set; }
        public DateTime? ExpiresOn { get; set; }
        public TimeSpan? ExpiresIn { get; set; }

        public virtual System.Collections.Generic.IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            // A null or empty FileId fails, while a whitespace-only one passes.
            if (string.IsNullOrEmpty(FileId))
            {
                yield return new ValidationResult("File must be defined.", new[] { nameof(FileId) });
            }

            // A null ExpiresOn compares false and passes; the exclusivity check below catches a
            // request that sets neither.
            if (ExpiresOn < DateTime.UtcNow)
            {
                yield return new ValidationResult("ExpiresOn must be defined in future.", [nameof(ExpiresOn)]);
            }

            if ((ExpiresOn == null && ExpiresIn == null) || (ExpiresOn != null && ExpiresIn != null))
            {
                yield return new ValidationResult("ExpiresOn or ExpiresIn must be defined exclusively.", [nameof(ExpiresOn), nameof(ExpiresIn)]);
            }
        }
    }
}
