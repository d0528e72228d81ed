/*
 * Resolves every call to the same fixed tenant id and identifier given at construction, ignoring
 * the context passed in. The Obsolete attribute is set to error, so any code that references this
 * type fails to compile.
 */
using ALTEVO.Core.Multitenancy.Strategies;
using System;
using System.Threading.Tasks;

namespace ALTEVO.Core.Multitenancy.Strategies
{
    [Obsolete("This strategy is outdated and will not be supported in the future. Remove it from your service.", true)]
    public class ExplicitTenantStrategy : ITenantResolveStrategy
    {
        public ExplicitTenantStrategy(string explicitTenantId, string explicitTenantIdentitfier)
        {
            ExplicitTenantId = explicitTenantId;
            ExplicitTenantIdentifier = explicitTenantIdentitfier;
        }

        public string ExplicitTenantId { get; }
        public string ExplicitTenantIdentifier { get; }
        public  Task<TenantResolveStrategyResult> ResolveTenantAsync(object context)
        {
            // No asynchronous work is done; the task is already completed.
            return Task.FromResult(new TenantResolveStrategyResult(ExplicitTenantId, ExplicitTenantIdentifier));
        }
    }
}
