/*
 * Wires tenant MongoDB contexts and the tenant migration processor into the service collection.
 * Context methods bind connection options from the given configuration section and register the
 * context once per scope; migration methods register the processor as a singleton and return a
 * builder for chaining migration registrations.
 */
using ALTEVO.Core.Multitenancy.Persistence.Migrations;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Extensions;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;

namespace ALTEVO.Core.Multitenancy.MongoDb.Extensions;

public static class MultiTenantServiceCollectionExtensions
{
	public static IServiceCollection AddDefaultTenantDbContext(this IServiceCollection services, IConfigurationSection configurationSection)
	{
		services.Configure<MongoDbConnectionOptions>(configurationSection);

		services.AddScoped<ITenantDbContext, TenantDbContext>();
		// Forwards IDbContext to the scoped tenant context, so both resolve to one instance within
		// a scope; TryAdd keeps any IDbContext registered earlier.
		services.TryAddTransient<IDbContext>(sp => sp.GetRequiredService<ITenantDbContext>());
		services.AddMongoDbApplicationInfo();

		return services;
	}

	public static IServiceCollection AddTenantDbContext<TContext>(
		this IServiceCollection services,
		IConfigurationSection configurationSection)
		where TContext : class, ITenantDbContext
	{
		services.Configure<MongoDbConnectionOptions>(configurationSection);

		// Unlike the default variant, no IDbContext forwarding is added, so IDbContext does not
		// resolve to this context through this method.
		services.AddScoped<ITenantDbContext, TContext>();

		services.AddMongoDbApplicationInfo();

		return services;
	}

	public static IMongoDbMigrationBuilder AddMultitenancyMongoDbMigration(this IServiceCollection services)
	{
		services.AddSingleton<ITenantDbMigrationProcessor, TenantDbMigrationProcessor>();

		return new MongoDbMigrationBuilder(services);
	}

	/// <summary>
	/// Adds migrations to MongoDb perform migrations on <see cref="IDbContext"/> and <see cref="ITenantDbContext"/>
	/// </summary>
	public static IMongoDbMigrationBuilder AddHybridMongoDbMigration(this IServiceCollection services)
	{
		var builder = services.AddMongoDbMigration();

		services.AddSingleton<ITenantDbMigrationProcessor, TenantDbMigrationProcessor>();

		return builder;
	}
}
