/*
 * Builds MongoDB repositories bound to either a tenant or a master database context, creating each
 * context once per factory instance and reusing it for every later repository. Both context kinds
 * go through GetOrCreateDbContext. It picks the requested or default type, validates a new type,
 * builds the context with DbContextFactory from the chosen options section, and rejects later
 * requests for a different type. Repository methods fetch the matching context and pass it to
 * ActivatorUtilities, which fills the remaining constructor arguments from the service provider.
 */
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Persistence.MongoDb;
using System;

namespace ALTEVO.Core.Multitenancy.MongoDb
{
    public class RepoFactory : IRepoFactory
    {
        /// <summary>
        /// Set on the first tenant request and kept for the factory's lifetime; every tenant
        /// repository this factory creates shares it.
        /// </summary>
        private ITenantDbContext _tenantDbContext;
        private ALTEVO.Core.Persistence.MongoDb.IDbContext _masterDbContext;

        public RepoFactory(IServiceProvider serviceProvider, IOptions<RepoFactoryOptions> factoryOptions)
        {
            ServiceProvider = serviceProvider;
            var opt = factoryOptions?.Value;
            // A null options wrapper or a null Value both raise ArgumentNullException for
            // factoryOptions.
            FactoryOptions = opt ?? throw new ArgumentNullException(nameof(factoryOptions));
        }

        protected IServiceProvider ServiceProvider { get; }
        protected RepoFactoryOptions FactoryOptions { get; }

        // these are the default db contexts types
        public static readonly Type TenantDbContextType = typeof(TenantDbContext);
        public static readonly Type MasterDbContextType = typeof(ALTEVO.Core.Persistence.MongoDb.DbContext);

        /// <summary>
        /// Lazily fills dbContextField. On the first call the requested type wins over the default,
        /// and validateNew runs only then, before construction. Later calls return the stored
        /// instance and throw when a non-null requested type differs from its exact runtime type,
        /// so a base or derived type fails too. Example: after GetOrCreateTenantDbContext creates a
        /// TenantDbContext, asking ByType for a subclass of it throws, while the parameterless
        /// method returns the stored instance.
        /// </summary>
        protected T GetOrCreateDbContext<T>(ref T dbContextField, string optionsSectionName,
            Type requestedDbContextType, Type defaultDbContextType, Action<Type> validateNew)
            where T : IDbContext
        {
            if (dbContextField == null)
            {
                // create the instance
                var dbContextType = requestedDbContextType ?? defaultDbContextType;
                validateNew?.Invoke(dbContextType);

                // A new DbContextFactory is made for each creation and is given the section name
                // chosen by the caller, for example TenantOptionsSectionName for tenant contexts.
                var dbContextFactory = new DbContextFactory(ServiceProvider);
                dbContextField =
                    (T)(IDbContext)dbContextFactory.CreateDbContext(optionsSectionName, dbContextType);
            }
            else
            {
                if (requestedDbContextType != null && requestedDbContextType != dbContextField.GetType())
                {
                    throw new ArgumentException(
                        $"Type '{requestedDbContextType.Name}' doesn't match the existing '{dbContextField.GetType().Name}' instance.",
                            nameof(requestedDbContextType));
                }
            }
            return dbContextField;
        }

        // TenantDbContext

        public ITenantDbContext GetOrCreateTenantDbContext() =>
            GetOrCreateDbContext(ref _tenantDbContext,
                FactoryOptions.TenantOptionsSectionName,
                requestedDbContextType: null,
                defaultDbContextType: TenantDbContextType,
                validateNew: null);

        /// <summary>
        /// Passes the type as both requested and default. A first call therefore creates exactly
        /// that type after checking that it implements ITenantDbContext, and a later call succeeds
        /// only if the type matches the stored context.
        /// </summary>
        public ITenantDbContext GetOrCreateTenantDbContextByType(Type type)
        {
            if (type == null) throw new ArgumentNullException(nameof(type));

            return GetOrCreateDbContext(ref _tenantDbContext, FactoryOptions.TenantOptionsSectionName,
                requestedDbContextType: type,
                defaultDbContextType: type,
                validateNew: y =>
                {
                    if (!typeof(ITenantDbContext).IsAssignableFrom(y))
                    {
                        throw new ArgumentException($"Type '{y.Name}' isn't assignable to '{nameof(ITenantDbContext)}'.",
                            nameof(type));
                    }
                });
        }

        // MasterDbContext

        public IDbContext GetOrCreateMasterDbContext() =>
            GetOrCreateDbContext(ref _masterDbContext, FactoryOptions.MasterOptionsSectionName,
                requestedDbContextType: null,
                defaultDbContextType: MasterDbContextType,
                validateNew: null);

        /// <summary>
        /// The master context must implement IDbContext but not ITenantDbContext, so a tenant
        /// context type can't be stored as the master.
        /// </summary>
        public IDbContext GetOrCreateMasterDbContextByType(Type type)
        {
            if (type == null) throw new ArgumentNullException(nameof(type));

            return GetOrCreateDbContext(ref _masterDbContext, FactoryOptions.MasterOptionsSectionName,
                requestedDbContextType: type,
                defaultDbContextType: type,
                validateNew: y =>
                {
                    if (!typeof(IDbContext).IsAssignableFrom(y))
                    {
                        throw new ArgumentException($"Type '{y.Name}' isn't assignable to '{nameof(IDbContext)}'.",
                            nameof(type));
                    }
                    if (typeof(ITenantDbContext).IsAssignableFrom(y))
                    {
                        throw new ArgumentException($"Type '{y.Name}' can't be assignable to '{nameof(ITenantDbContext)}'.",
                            nameof(type));
                    }
                });
        }

        public virtual IRepository<T> CreateTenantRepository<T>() where T : class, new()
        {
            ITenantDbContext dbContext = GetOrCreateTenantDbContext();
            // The context is passed explicitly; any other constructor parameters of the repository
            // come from ServiceProvider.
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, typeof(MongoRepository<T>), dbContext);
            return (IRepository<T>)instance;
        }

        public virtual IRepository<TEntity, TKey> CreateTenantRepository<TEntity, TKey>()
            where TEntity : class, IEntity<TKey>, new()
        {
            ITenantDbContext dbContext = GetOrCreateTenantDbContext();
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, typeof(MongoRepository<TEntity, TKey>), dbContext);
            return (IRepository<TEntity, TKey>)instance;
        }

        /// <summary>
        /// T is constrained to IRepository at compile time, so only the non-generic overload needs
        /// a runtime check.
        /// </summary>
        public virtual T CreateTenantRepositoryByType<T>() where T : class, IRepository
        {
            ITenantDbContext dbContext = GetOrCreateTenantDbContext();
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, typeof(T), dbContext);
            return (T)instance;
        }

        public virtual object CreateTenantRepositoryByType(Type type)
        {
            if (type == null) throw new ArgumentNullException(nameof(type));
            // Checked before the context is fetched, so a bad type doesn't create the tenant
            // context as a side effect.
            if (!typeof(IRepository).IsAssignableFrom(type))
            {
                throw new ArgumentException($"Type '{type.Name}' isn't assignable to '{nameof(IRepository)}'.",
                    nameof(type));
            }
            ITenantDbContext dbContext = GetOrCreateTenantDbContext();
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, type, dbContext);
            return instance;
        }

        public virtual IRepository<T> CreateMasterRepository<T>() where T : class, new()
        {
            // Creating a master repository brings the master context into existence on first use,
            // built from MasterOptionsSectionName.
            ALTEVO.Core.Persistence.MongoDb.IDbContext dbContext = GetOrCreateMasterDbContext();
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, typeof(MongoRepository<T>), dbContext);
            return (IRepository<T>)instance;
        }

        public virtual IRepository<TEntity, TKey> CreateMasterRepository<TEntity, TKey>()
            where TEntity : class, IEntity<TKey>, new()
        {
            ALTEVO.Core.Persistence.MongoDb.IDbContext dbContext = GetOrCreateMasterDbContext();
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, typeof(MongoRepository<TEntity, TKey>), dbContext);
            return (IRepository<TEntity, TKey>)instance;
        }

        public virtual T CreateMasterRepositoryByType<T>() where T : class, IRepository
        {
            ALTEVO.Core.Persistence.MongoDb.IDbContext dbContext = GetOrCreateMasterDbContext();
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, typeof(T), dbContext);
            return (T)instance;
        }

        public virtual object CreateMasterRepositoryByType(Type type)
        {
            if (type == null) throw new ArgumentNullException(nameof(type));
            // Same check as in the tenant overload; failing here doesn't create the master
            // context.
            if (!typeof(IRepository).IsAssignableFrom(type))
            {
                throw new ArgumentException($"Type '{type.Name}' isn't assignable to '{nameof(IRepository)}'.",
                    nameof(type));
            }
            ALTEVO.Core.Persistence.MongoDb.IDbContext dbContext = GetOrCreateMasterDbContext();
            object instance = ActivatorUtilities.CreateInstance(ServiceProvider, type, dbContext);
            return instance;
        }
    }
}
