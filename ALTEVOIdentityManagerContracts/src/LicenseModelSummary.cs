/*
 * Read-side license view with id, code, order references, validity dates, status and a feature
 * summary.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class LicenseModelSummary
    {
        [Required]
        public string Id { get; set; }
        public string Code { get; set; }

        public string OrderNumber { get; set; }
        public string OrderLineId { get; set; }

        /// <summary>
        /// This model does not check the date order, unlike the create and update models.
        /// </summary>
        public DateTime? ValidFrom { get; set; }

        public DateTime? ValidTo { get; set; }

        public LicenseSystemStatus? Status { get; set; }

        public LicenseFeatureModelSummary Feature { get; set; }

        /// <summary>
        /// There is no initializer, so this legacy list may be null.
        /// </summary>
        [Obsolete("It will be removed. Use Feature property")]
        public IList<LicenseFeatureModelSummary> Features { get; set; }
    }
}
