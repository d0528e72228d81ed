/*
 * Describes a request for a time-limited access token and checks it through IValidatableObject.
 * Validate yields one result for each broken rule instead of stopping at the first, so one request
 * can get several messages back. The rules are: at least one target list must count as filled,
 * ExpiresOn must lie between now and one day ahead, ExpiresIn must not exceed one day, and exactly
 * one of the two expiry forms must be set.
 */
using System;
using System.ComponentModel.DataAnnotations;
using System.Collections.Generic;
using System.Linq;
using ALTEVO.ContentManager.Contracts.Primitives;
using ALTEVO.Core.Multitenancy.Contracts;

namespace ALTEVO.ContentManager.Contracts
{
    public class AccessTokenModelCreate : IValidatableObject
    {
        private static readonly TimeSpan MaxLifetime = TimeSpan.FromDays(1);

        /// <summary>
        /// Use <see cref="AllowedAccessLevel"/> instead
        /// </summary>
        [Obsolete("Prefer use AllowedAccessLevel property")]
        public ContentAccess AllowedAccess { get; set; }
        public DataAccessLevel AllowedAccessLevel { get; set; }
        public IList<string> FileIds { get; set; }
        public IList<string> FolderIds { get; set; }
        public IList<string> Paths { get; set; }
        public DateTime? ExpiresOn { get; set; }
        public TimeSpan? ExpiresIn { get; set; }
        public virtual System.Collections.Generic.IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            // A list counts only if it is non-null, has an element and has no null or empty
            // element, so one empty string makes all of Paths count as absent even when its other
            // entries are set.
            var anyPath = Paths != null && Paths.Any() && !Paths.Any(string.IsNullOrEmpty);
            var anyFile = FileIds != null && FileIds.Any() && !FileIds.Any(string.IsNullOrEmpty);
            var anyFolder = FolderIds != null && FolderIds.Any() && !FolderIds.Any(string.IsNullOrEmpty);

            if (!anyPath && !anyFile && !anyFolder)
            {
                yield return new ValidationResult("Atleast one Path, FolderId or FileId must be defined.", [nameof(Paths), nameof(FileIds), nameof(FolderIds)]);
            }

            var utcNow = DateTime.UtcNow;
            // When ExpiresOn is null the lifted comparison is false, so it passes both range
            // checks and is left to the exclusivity check below.
            if (ExpiresOn < utcNow)
            {
                yield return new ValidationResult("ExpiresOn must be defined in future.", [nameof(ExpiresOn)]);
            }
            if (ExpiresOn > utcNow.Add(MaxLifetime))
            {
                yield return new ValidationResult("ExpiresOn must be defined with maximal 24h lifetime.", [nameof(ExpiresOn)]);
            }

            // Only the upper bound is checked: 25 hours yields an error, while 2 hours passes.
            if (ExpiresIn > MaxLifetime)
            {
                yield return new ValidationResult("ExpiresIn must be defined with maximal 24h lifetime.", [nameof(ExpiresIn)]);
            }

            // Both null or both set yields one error; for example, ExpiresOn plus an ExpiresIn of
            // 2 hours fails here even though each value is in range.
            if ((ExpiresOn == null && ExpiresIn == null) || (ExpiresOn != null && ExpiresIn != null))
            {
                yield return new ValidationResult("ExpiresOn or ExpiresIn must be defined exclusively.", [nameof(ExpiresOn), nameof(ExpiresIn)]);
            }
        }
    }
}
