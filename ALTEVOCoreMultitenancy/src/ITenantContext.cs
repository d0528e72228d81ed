/*
 * Describes a tenant context: an optional id and tenant record, a validity flag with a check
 * method, and two optional resolve strategies.
 */
using ALTEVO.Core.Multitenancy.Strategies;

namespace ALTEVO.Core.Multitenancy;

public interface ITenantContext
{
    string? TenantId { get; }
    ITenantInfo? Tenant { get; }
    bool IsTenantValid { get; }
    ITenantResolveStrategy? IdStrategy { get; }
    ITenantResolveStrategy? IdentifierStrategy { get; }
    void CheckTenantValidity();
}
