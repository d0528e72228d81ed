/*
 * Wraps one repository so the same object can be served as either the master or the tenant scope;
 * a null repository is rejected at construction.
 */
using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Persistence;
using System;


namespace ALTEVO.Core.Multitenancy.MongoDb
{
    public class RepoAccessor<T> :
        IMasterDbScope<T>,
        ITenantDbScope<T>
        where T : class, IRepository
    {
        public RepoAccessor(T instance)
        {
            Instance = instance ?? throw new ArgumentNullException(nameof(instance));
        }

        public T Instance { get; }
    }
}
