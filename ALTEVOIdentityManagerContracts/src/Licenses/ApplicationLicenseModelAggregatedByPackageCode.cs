/*
 * Groups license models under one solution package with edition, application code and URLs;
 * FrontendUrl is its only non-nullable string.
 */
namespace ALTEVO.IdentityManager.Contracts.Licenses
{
    public class ApplicationLicenseModelAggregatedByPackageCode
    {
        public string? SolutionPackageName { get; set; }
        public string? SolutionPackageCode { get; set; }
        public string? EditionCode { get; set; }
        public string? ApplicationCode { get; set; }
        public string FrontendUrl { get; set; }
        public string? BackendUrl { get; set; }
        public IList<LicenseModel> Licenses { get; set; }
    }
}
