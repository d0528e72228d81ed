/*
 * Holds the package, edition and application codes once, together with the list of licenses
 * gathered under them.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    using System.Collections.Generic;

    public class LicenseModelAggregatedByPackageCode
    {
        public string SolutionPackageName { get; set; }
        public string SolutionPackageCode { get; set; }
        public string EditionCode { get; set; }
        public string ApplicationCode { get; set; }
        /// <summary>
        /// There is no initializer, so the list is null unless it is set.
        /// </summary>
        public IList<LicenseModel> Licenses { get; set; }
    }
}
