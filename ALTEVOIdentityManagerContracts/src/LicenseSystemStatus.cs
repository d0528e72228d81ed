/*
 * License statuses start at 1, so the default 0 matches no member.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public enum LicenseSystemStatus
    {
        Validation = 1,
        Fail = 2,
        Confirmed = 3,
        Done = 4
    }
}
