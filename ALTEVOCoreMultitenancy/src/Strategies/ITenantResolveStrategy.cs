/*
 * Turns a context object into a tenant resolve result; the generic form adds a typed overload
 * beside the untyped one.
 */
using System.Threading.Tasks;

namespace ALTEVO.Core.Multitenancy.Strategies;

public interface ITenantResolveStrategy
{
    Task<TenantResolveStrategyResult> ResolveTenantAsync(object context);
}

public interface ITenantResolveStrategy<TContext> : ITenantResolveStrategy
{
    Task<TenantResolveStrategyResult> ResolveTenantAsync(TContext context);
}
