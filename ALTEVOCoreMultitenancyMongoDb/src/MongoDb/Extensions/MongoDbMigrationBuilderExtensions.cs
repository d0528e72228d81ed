/*
 * Registers MongoDB migrations for the tenant database context in the dependency injection
 * container, extending the migration builder so calls can be chained. Tenant methods add a
 * transient registration under the ITenantDbContext closing of the data, seed or index migration
 * interface. Hybrid methods call the matching master method first and then the tenant one, so one
 * class serves both databases. Component methods enumerate migrations supplied by a strategy type
 * and register only those whose service type is one of the three tenant interfaces.
 */
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Extensions;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.Core.Multitenancy.MongoDb.Extensions;

public static class MongoDbMigrationBuilderExtensions
{
	#region tenant migration

	/// <summary>
	/// AddTransient is used rather than a TryAdd variant, so calling this twice with the same type
	/// leaves two registrations and a resolved collection of the interface yields two instances.
	/// </summary>
	public static IMongoDbMigrationBuilder AddTenantDataMigration<TMigration>(this IMongoDbMigrationBuilder builder)
		where TMigration : class, IDataMigration<ITenantDbContext>
	{
		builder.Services.AddTransient<ALTEVO.Core.Persistence.MongoDb.Migrations.IDataMigration<ITenantDbContext>, TMigration>();

		return builder;
	}

	public static IMongoDbMigrationBuilder AddTenantDataSeedMigration<TMigration>(this IMongoDbMigrationBuilder builder)
		where TMigration : class, IDataSeedMigration<ITenantDbContext>
	{
		builder.Services.AddTransient<ALTEVO.Core.Persistence.MongoDb.Migrations.IDataSeedMigration<ITenantDbContext>, TMigration>();

		return builder;
	}

	public static IMongoDbMigrationBuilder AddTenantIndexMigration<TMigration>(this IMongoDbMigrationBuilder builder)
		where TMigration : class, IIndexMigration<ITenantDbContext>
	{
		builder.Services.AddTransient<ALTEVO.Core.Persistence.MongoDb.Migrations.IIndexMigration<ITenantDbContext>, TMigration>();

		return builder;
	}

	#endregion

	#region master tenant migration

	/// <summary>
	/// Adds a migration that is performed both for the <see cref="IDbContext"/>  and <see cref="ITenantDbContext"/>.
	/// </summary>
	public static IMongoDbMigrationBuilder AddHybridDataMigration<TMigration>(this IMongoDbMigrationBuilder builder)
		where TMigration : class, IDataMigration<IDbContext>, IDataMigration<ITenantDbContext>
	{
		// The master call runs first, then the tenant registration; the same TMigration type backs
		// both, which is why the constraint requires it to implement both interface closings.
		builder
			.AddMasterDataMigration<TMigration>();

		builder.AddTenantDataMigration<TMigration>();
		return builder;
	}

	/// <summary>
	/// Adds a migration that is performed both for the <see cref="IDbContext"/>  and <see cref="ITenantDbContext"/>.
	/// </summary>
	public static IMongoDbMigrationBuilder AddHybridDataSeedMigration<TMigration>(this IMongoDbMigrationBuilder builder)
		where TMigration : class, IDataSeedMigration<IDbContext>, IDataSeedMigration<ITenantDbContext>
	{
		builder
			.AddMasterDataSeedMigration<TMigration>();

		builder.AddTenantDataSeedMigration<TMigration>();
		return builder;
	}

	/// <summary>
	/// Adds a migration that is performed both for the <see cref="IDbContext"/>  and <see cref="ITenantDbContext"/>.
	/// </summary>
	public static IMongoDbMigrationBuilder AddHybridIndexMigration<TMigration>(this IMongoDbMigrationBuilder builder)
		where TMigration : class, IIndexMigration<IDbContext>, IIndexMigration<ITenantDbContext>
	{
		builder
			.AddMasterIndexMigration<TMigration>();

		builder.AddTenantIndexMigration<TMigration>();
		return builder;
	}

	#endregion

	#region tenant component migrations

	public static IMongoDbMigrationBuilder AddTenantComponentMigrations<TStrategy>(this IMongoDbMigrationBuilder builder)
		where TStrategy : class, IMongoDbComponentMigrationStrategy
	{
		// The strategy instance is used here only to enumerate its migrations; it is not itself
		// added to the service collection.
		var migrationsStrategy = MongoDbComponentMigrationStrategy.CreateInstance<TStrategy>();

		foreach (var migration in migrationsStrategy.GetMigrations())
		{
			// Matching is by exact type equality against the tenant closings, so descriptors for
			// the master context or for any other service type are passed over without error.
			if (typeof(IDataMigration<ITenantDbContext>) == migration.ServiceType)
			{
				// A factory is registered instead of a type pair, so ActivatorUtilities builds the
				// implementation on each resolution and takes its constructor arguments from the
				// resolving provider.
				builder.Services
					.AddTransient<IDataMigration<ITenantDbContext>>(sp =>
						(IDataMigration<ITenantDbContext>)ActivatorUtilities.CreateInstance(sp, migration.ImplementationType!));
			}
			else if (typeof(IIndexMigration<ITenantDbContext>) == migration.ServiceType)
			{
				builder.Services
					.AddTransient<IIndexMigration<ITenantDbContext>>(sp =>
						(IIndexMigration<ITenantDbContext>)ActivatorUtilities.CreateInstance(sp, migration.ImplementationType!));
			}
			else if (typeof(IDataSeedMigration<ITenantDbContext>) == migration.ServiceType)
			{
				builder.Services
					.AddTransient<IDataSeedMigration<ITenantDbContext>>(sp =>
						(IDataSeedMigration<ITenantDbContext>)ActivatorUtilities.CreateInstance(sp, migration.ImplementationType!));
			}
		}

		return builder;
	}

	#endregion

	#region hybrid database component migrations


	/// <summary>
	/// Master component registrations come first; the tenant call then creates its own strategy
	/// instance and enumerates the migrations again for the tenant closings.
	/// </summary>
	public static IMongoDbMigrationBuilder AddHybridComponentMigrations<TStrategy>(this IMongoDbMigrationBuilder builder)
		where TStrategy : class, IMongoDbComponentMigrationStrategy
	{
		builder
			.AddMasterComponentMigrations<TStrategy>();

		builder.AddTenantComponentMigrations<TStrategy>();

		return builder;
	}

	#endregion

}
