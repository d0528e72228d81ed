/*
 * Exposes an instance of T for the tenant scope through Instance.
 */
namespace ALTEVO.Core.Multitenancy.Persistence;

public interface ITenantDbScope<T> where T : class
{
    public T Instance { get; }
}
