/*
 * Supplies a fresh, empty tenant context that stays invalid until a tenant is assigned to it.
 */
namespace ALTEVO.Core.Multitenancy
{
    public class TenantContextHolder : ITenantContextHolder
    {
        public TenantContextHolder()
        {
            TenantContext = new TenantContext();
        }

        public ITenantContext TenantContext { get; set; }
    }
}
