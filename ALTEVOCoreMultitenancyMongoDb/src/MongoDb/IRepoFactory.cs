/*
 * Declares a factory that supplies database contexts and repositories for either the master
 * database or the tenant database. Repositories can be requested by runtime type, by generic
 * implementation type, or by entity type with an optional key type.
 */
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Domain;


namespace ALTEVO.Core.Multitenancy.MongoDb;

public interface IRepoFactory
{
	IDbContext GetOrCreateMasterDbContext();
	IDbContext GetOrCreateMasterDbContextByType(Type type);
	ITenantDbContext GetOrCreateTenantDbContext();
	ITenantDbContext GetOrCreateTenantDbContextByType(Type type);

	object CreateMasterRepositoryByType(Type type);
	object CreateTenantRepositoryByType(Type type);

	T CreateMasterRepositoryByType<T>() where T : class, IRepository;
	T CreateTenantRepositoryByType<T>() where T : class, IRepository;

	IRepository<T> CreateMasterRepository<T>() where T : class, new();
	IRepository<T> CreateTenantRepository<T>() where T : class, new();

	IRepository<TEntity, TKey> CreateMasterRepository<TEntity, TKey>()
		where TEntity : class, IEntity<TKey>, new();

	IRepository<TEntity, TKey> CreateTenantRepository<TEntity, TKey>()
		where TEntity : class, IEntity<TKey>, new();
}
