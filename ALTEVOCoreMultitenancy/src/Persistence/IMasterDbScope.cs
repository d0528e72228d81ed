/*
 * Exposes an instance of T for the master scope through Instance.
 */
namespace ALTEVO.Core.Multitenancy.Persistence;

public interface IMasterDbScope<T> where T : class
{
    public T Instance { get; }
}
