/*
 * Active is the only value and equals 0, the enum default.
 */
namespace ALTEVO.IdentityProvider.Contracts.Tenant;

public enum TenantStatus
{
    Active = 0
}
