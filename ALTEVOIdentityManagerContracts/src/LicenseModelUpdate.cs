/*
 * License update input; it inherits all fields and the date range check unchanged.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public class LicenseModelUpdate : LicenseModelBase
    {
    }
}
