/*
 * Describes one licensed feature: solution package, edition and application codes, a role, and
 * optional package name, subscription and sales item codes.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System;
    using System.Collections.Generic;
    using System.ComponentModel.DataAnnotations;

    public class LicenseFeatureModel
    {
        public LicenseFeatureModel()
        {

        }

        /// <summary>
        /// With default settings, Required rejects null, empty and whitespace-only values for the
        /// three codes.
        /// </summary>
        [Required]
        public string SolutionPackageCode { get; set; }
        public string SolutionPackageName { get; set; }
        [Required]
        public string EditionCode { get; set; }
        [Required]
        public string ApplicationCode { get; set; }

        /// <summary>
        /// Role carries no Required attribute, so validation still passes when it is null.
        /// </summary>
        public LicenseRoleModel Role { get; set; }

        public string SubscriptionCode { get; set; }
        public string SalesItemCode { get; set; }

        /// <summary>
        /// Every use of this legacy list raises an obsolete warning at build time.
        /// </summary>
        [Obsolete("It will be deleted. Use Role property instead.")]
        public IList<LicenseRoleModel> Roles { get; set; }
    }
}
