/*
 * Asynchronous tenant lookup by identifier or by id; either lookup may yield null.
 */
using System.Threading.Tasks;

namespace ALTEVO.Core.Multitenancy;

public interface ITenantStore
{
    Task<ITenantInfo?> TryGetByIdentifierAsync(string tenantIdentifier);
    Task<ITenantInfo?> TryGetByIdAsync(string tenantId);
}
