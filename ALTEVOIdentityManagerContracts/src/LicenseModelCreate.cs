/*
 * License create input that adds a code to the shared license fields and checks.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class LicenseModelCreate : LicenseModelBase
    {
        public string Code { get; set; }
    }
}
