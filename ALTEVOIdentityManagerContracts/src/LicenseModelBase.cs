/*
 * Common license input with an optional validity window, a feature, a legacy feature list and an
 * optional status.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class LicenseModelBase : IValidatableObject
    {
        public LicenseModelBase()
        {
            // Features starts as an empty list, so older readers see no entries rather than null.
            this.Features = new List<LicenseFeatureModel>();
        }

        public DateTime? ValidFrom { get; set; }

        public DateTime? ValidTo { get; set; }

        public LicenseFeatureModel Feature { get; set; }

        [Obsolete("It will be removed. Use Feature property")]
        public IList<LicenseFeatureModel> Features { get; set; }

        public LicenseSystemStatus? Status { get; set; }

        /// <summary>
        /// It is virtual so derived models can add checks; the DataAnnotations Validator calls it
        /// only after the property attribute checks pass.
        /// </summary>
        public virtual IEnumerable<ValidationResult> Validate(ValidationContext validationContext)
        {
            // The check runs only when both dates are set, and equal values pass: ValidFrom 10:00
            // with ValidTo 10:00 is valid, but ValidTo 09:00 yields one error naming both
            // properties.
            if (this.ValidFrom.HasValue && this.ValidTo.HasValue && this.ValidTo.Value < this.ValidFrom.Value)
            {
                yield return new ValidationResult("ValidTo must be greater than or equal to ValidFrom.", [nameof(this.ValidFrom), nameof(this.ValidTo)]);
            }
        }
    }
}
