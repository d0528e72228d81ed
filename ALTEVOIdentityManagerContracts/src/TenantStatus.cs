/*
 * Active is the only tenant status and also the default 0.
 */
namespace ALTEVO.IdentityManager.Contracts
{
    public enum TenantStatus
    {
        Active = 0
    }
}
