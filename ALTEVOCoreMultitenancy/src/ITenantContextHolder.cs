/*
 * Holds a nullable tenant context that callers can read or replace.
 */
namespace ALTEVO.Core.Multitenancy;

public interface ITenantContextHolder
{
    ITenantContext? TenantContext { get; set; }
}
