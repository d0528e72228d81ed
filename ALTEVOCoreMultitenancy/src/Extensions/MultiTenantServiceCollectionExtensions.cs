using ALTEVO.Core.Multitenancy;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;

namespace ALTEVO.Core.Multitenancy.Extensions
{
    public static class MultiTenantServiceCollectionExtensions
    {
        /// <summary>
        /// Registers the tenant context holder and the tenant context as scoped services
        /// </summary>
        /// <param name="services">service collection</param>
        /// <returns></returns>
        public static IServiceCollection AddMultitenancyCore(this IServiceCollection services)
        {
            // TryAdd keeps any registration already made, so callers can supply their own holder
            // first.
            services.TryAddScoped<ITenantContextHolder, TenantContextHolder>();
            // Resolving ITenantContext returns the holder's current context, so both services
            // share one instance within a scope.
            services.TryAddScoped<ITenantContext>(provider => {
                var tenantHolder = provider.GetRequiredService<ITenantContextHolder>();
                return tenantHolder.TenantContext;
            });
            return services;
        }
    }
}
