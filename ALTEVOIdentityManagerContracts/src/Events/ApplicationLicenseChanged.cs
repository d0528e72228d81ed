/*
 * Event contract as an interface: a license id plus optional license, package, edition and
 * application codes.
 */
namespace ALTEVO.IdentityManager.Contracts.Events
{
    public interface ApplicationLicenseChanged
    {
        public string LicenseId { get; set; }
        public string? LicenceCode { get; set; }

        public string? SolutionPackageCode { get; set; }

        public string? EditionCode { get; set; }
        public string? ApplicationCode { get; set; }
    }
}
