/*
 * Hands out a repository of type T for either the master or the tenant database. Each one is
 * resolved lazily from the service provider through IMasterDbScope<T> or ITenantDbScope<T> and
 * kept in its own field. The access-level overload maps each enum value onto the boolean overload,
 * so both paths share one cached instance per scope. Later calls on the same selector return that
 * same instance.
 */
using System;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Persistence.MongoDb;
using Microsoft.Extensions.DependencyInjection;
namespace ALTEVO.Core.Multitenancy.MongoDb
{
    public class DbScopeSelector<T> : IDbScopeSelector<T>
        where T : class, IRepository
    {
        private readonly IServiceProvider _serviceProvider;

        public DbScopeSelector(IServiceProvider serviceProvider)
        {
            _serviceProvider = serviceProvider;
        }

        public virtual T GetRepository(bool useMasterDbScope)
        {
            // The true branch only touches the master field and the false branch only the tenant
            // field, so the two repositories never replace each other.
            return useMasterDbScope ? GetOrInitRepository(ref _masterRepository, useMasterDbScope) : GetOrInitRepository(ref _tenantRepository, useMasterDbScope);
        }

        public virtual T GetRepository(ALTEVO.Core.Multitenancy.Contracts.DataAccessLevel accessLevel, bool usePublicDbContextForAuto = false)
        {
            switch (accessLevel)
            {
                case ALTEVO.Core.Multitenancy.Contracts.DataAccessLevel.Auto:
                    // Auto lets the caller choose: usePublicDbContextForAuto true yields the
                    // master repository, false (the default) the tenant one.
                    return GetRepository(usePublicDbContextForAuto);
                case ALTEVO.Core.Multitenancy.Contracts.DataAccessLevel.Tenant:
                    return GetRepository(false);
                case ALTEVO.Core.Multitenancy.Contracts.DataAccessLevel.Master:
                    return GetRepository(true);
                default:
                    // Reached by any value other than Auto, Tenant and Master, such as an integer
                    // cast to the enum.
                    throw new NotSupportedException($"AccessLevel '{accessLevel}' isn't supported.");
            }
        }

        private T GetOrInitRepository(ref T repositoryField, bool useMasterDbScope)
        {
            if (repositoryField != null)
            {
                return repositoryField;
            }
            if (useMasterDbScope)
            {
                var masterRepoScope = _serviceProvider.GetRequiredService<IMasterDbScope<T>>();
                repositoryField = masterRepoScope.Instance;
            }
            else
            {
                var tenantRepoScope = _serviceProvider.GetRequiredService<ITenantDbScope<T>>();
                repositoryField = tenantRepoScope.Instance;
            }
            return repositoryField;
        }

        private T _tenantRepository;
        private T _masterRepository;
    }
}
