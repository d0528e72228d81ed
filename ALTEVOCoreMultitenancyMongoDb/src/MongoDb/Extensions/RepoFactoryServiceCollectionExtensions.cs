using ALTEVO.Core.Multitenancy.Persistence;
using ALTEVO.Core.Persistence;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;

namespace ALTEVO.Core.Multitenancy.MongoDb.Extensions;

public static class RepoFactoryServiceCollectionExtensions
{
	/// <summary>
	/// The empty Configure call makes IOptions&lt;RepoFactoryOptions&gt; resolvable even when no
	/// options are set. The TryAdd calls keep any earlier IRepoFactory or selector registration in
	/// place.
	/// </summary>
	public static IServiceCollection AddRepoFactory(this IServiceCollection services)
	{
		services.Configure<RepoFactoryOptions>(options => { });

		services.TryAddScoped<IRepoFactory, RepoFactory>();

		services.TryAddTransient(typeof(IDbScopeSelector<>), typeof(DbScopeSelector<>));

		return services;
	}

	public static IServiceCollection AddRepository<T, TImpl>(this IServiceCollection services)
		where T : class, IRepository
		where TImpl : class, T
	{
		services.AddTransient<T, TImpl>();
		return services;
	}

	public static IServiceCollection AddRepository<T, TRo, TImpl>(this IServiceCollection services)
		where T : class, TRo
		where TRo : class, IRepository
		where TImpl : class, T
	{
		services.AddRepository<T, TImpl>();
		// The read-only interface resolves through T, so both names produce the same TImpl
		// instance type, but each request creates a new transient instance.
		services.AddTransient<TRo>(sp => (TRo)sp.GetRequiredService<T>());

		return services;
	}

	/// <summary>
	/// Master database repository accessor, with this you can get RepoAccessor from service container.
	/// RepoAccessor holds an instance of specified type that is associated with the master database.
	/// A new instance is created whenever it is requested.
	/// </summary>
	/// <typeparam name="T">Model type</typeparam>
	/// <typeparam name="TImpl">Repository implementation type</typeparam>
	/// <param name="services">Service collection</param>
	public static IServiceCollection AddMasterRepositoryAccessor<T, TImpl>(this IServiceCollection services)
		where T : class, IRepository
		where TImpl : class, T
	{
		// IRepoFactory is scoped, so this accessor must be resolved from a scope. Resolving it
		// from the root provider either fails under scope validation or captures one factory for
		// the whole lifetime.
		services.AddTransient<IMasterDbScope<T>>((sp) =>
		{
			var accessorFactory = sp.GetRequiredService<IRepoFactory>();

			// The cast to T is valid because TImpl is constrained to T.
			return new RepoAccessor<T>((T)accessorFactory.CreateMasterRepositoryByType<TImpl>());
		});

		return services;
	}


	/// <summary>
	/// Master database repository accessor, with this you can get RepoAccessor from service container.
	/// RepoAccessor holds an instance of specified type that is associated with the master database.
	/// A new instance is created whenever it is requested.
	/// 
	/// Use this overload when you want to access the repository using its readonly interface type
	/// </summary>
	/// <typeparam name="T">Writeable type</typeparam>
	/// <typeparam name="TRo">Readonly type</typeparam>
	/// <typeparam name="TImpl">Implementation type</typeparam>
	/// <param name="services">Service collection</param>
	public static IServiceCollection AddMasterRepositoryAccessor<T, TRo, TImpl>(this IServiceCollection services)
		where T : class, TRo
		where TRo : class, IRepository
		where TImpl : class, T
	{
		services.AddMasterRepositoryAccessor<T, TImpl>();

		services.AddTransient<IMasterDbScope<TRo>>(sp =>
		{
			// Resolves the writable accessor and wraps the same repository instance under the
			// read-only type. This is why the two-type overload must be registered first.
			return new RepoAccessor<TRo>((TRo)sp.GetRequiredService<IMasterDbScope<T>>().Instance);
		});

		return services;
	}

	/// <summary>
	/// Tenant database repository accessor, with this you can get RepoAccessor
	///  from service container. 
	/// RepoAccessor holds an instance of specified type that is associated with the tenant database.
	/// A new instance is created whenever it is requested.
	/// </summary>
	/// <typeparam name="T">Model type</typeparam>
	/// <typeparam name="TImpl">Repository implementation type</typeparam>
	/// <param name="services">Service collection</param>
	public static IServiceCollection AddTenantRepositoryAccessor<T, TImpl>(this IServiceCollection services)
		where T : class, IRepository
		where TImpl : class, T
	{
		// This follows the same rules as the master accessor, but the repository is created
		// through the tenant path of the scoped factory.
		services.AddTransient<ITenantDbScope<T>>((sp) =>
		{
			var accessorFactory = sp.GetRequiredService<IRepoFactory>();

			return new RepoAccessor<T>((T)accessorFactory.CreateTenantRepositoryByType<TImpl>());
		});

		return services;
	}

	/// <summary>
	/// Tenant database repository accessor, with this you can get RepoAccessor
	///  from service container. 
	/// RepoAccessor holds an instance of specified type that is associated with the tenant database.
	/// A new instance is created whenever it is requested.
	/// 
	/// Use this overload when you want to access the repository using its readonly interface type
	/// </summary>
	/// <typeparam name="T">Writeable type</typeparam>
	/// <typeparam name="TRo">Readonly type</typeparam>
	/// <typeparam name="TImpl">Implementation type</typeparam>
	/// <param name="services">Service collection</param>
	public static IServiceCollection AddTenantRepositoryAccessor<T, TRo, TImpl>(this IServiceCollection services)
		where T : class, TRo
		where TRo : class, IRepository
		where TImpl : class, T
	{
		services.AddTenantRepositoryAccessor<T, TImpl>();

		services.AddTransient<ITenantDbScope<TRo>>(sp =>
		{
			return new RepoAccessor<TRo>((TRo)sp.GetRequiredService<ITenantDbScope<T>>().Instance);
		});

		return services;
	}

	/// <summary>
	/// Hybrid database repository accessor, both master and tenant database repositories will be accessible.
	/// Registers the repository together with its tenant and master RepoAccessor
	///  in the service container.
	/// </summary>
	/// <typeparam name="T">Master/Tenant database type</typeparam>
	/// <typeparam name="TImpl">Repository implementation type</typeparam>
	/// <param name="services">Service collection</param>
	public static IServiceCollection AddHybridRepositoryAccessor<T, TImpl>(this IServiceCollection services)
		where T : class, IRepository
		where TImpl : class, T
	{
		// Registers a plain T for direct injection plus both scoped accessors. These are three
		// independent instances, each bound to its own context path.
		services.AddRepository<T, TImpl>();
		services.AddTenantRepositoryAccessor<T, TImpl>();
		services.AddMasterRepositoryAccessor<T, TImpl>();

		return services;
	}

	/// <summary>
	/// Hybrid database repository accessor, both master and tenant database repositories will be accessible.
	/// Registers the repository together with its tenant and master RepoAccessor
	///  in the service container.
	/// 
	/// Use this overload when you want to access the repository using its readonly interface type
	/// </summary>
	/// <typeparam name="T">Writeable type</typeparam>
	/// <typeparam name="TRo">Readonly type</typeparam>
	/// <typeparam name="TImpl">Implementation type</typeparam>
	/// <param name="services">Service collection</param>
	public static IServiceCollection AddHybridRepositoryAccessor<T, TRo, TImpl>(this IServiceCollection services)
		where T : class, TRo
		where TRo : class, IRepository
		where TImpl : class, T
	{
		// Each step registers the read-only mapping for its own path, so TRo is available
		// directly, through ITenantDbScope and through IMasterDbScope.
		services.AddRepository<T, TRo, TImpl>();
		services.AddTenantRepositoryAccessor<T, TRo, TImpl>();
		services.AddMasterRepositoryAccessor<T, TRo, TImpl>();

		return services;
	}
}
