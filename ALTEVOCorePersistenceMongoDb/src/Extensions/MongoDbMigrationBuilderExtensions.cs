using System;
using Microsoft.Extensions.DependencyInjection;
using ALTEVO.Core.Persistence.MongoDb.Migrations;

namespace ALTEVO.Core.Persistence.MongoDb.Extensions;

/// <summary>
/// Provides a set of extension methods for the migration builder.
/// </summary>
public static class MongoDbMigrationBuilderExtensions
{
    /// <summary>
    /// Adds delegate implementations for all migrations of the migration strategy of the given type
    /// to the specified migration builder.
    /// </summary>
    /// <typeparam name="TStrategy">Type of the component migration strategy to be applied.</typeparam>
    /// <param name="builder">The migration builder to add the given migration strategy to.</param>
    /// <returns>The same builder to allow chaining the configuration process.</returns>
    public static IMongoDbMigrationBuilder AddMasterComponentMigrations<TStrategy>(this IMongoDbMigrationBuilder builder)
        where TStrategy : class, IMongoDbComponentMigrationStrategy
    {
        // A new strategy instance per call, so ConfigureMigration runs again on every call of this
        // method.
        var strategy = MongoDbComponentMigrationStrategy.CreateInstance<TStrategy>();
        foreach (var migration in strategy.GetMigrations())
        {
            // Registrations are matched by exact service type; descriptors of any other type are
            // silently skipped.
            if (typeof(IDataMigration<IDbContext>) == migration.ServiceType)
            {
                // Re-registered as a factory delegate so constructor dependencies come from the
                // host container; ImplementationType is assumed non-null because the strategy only
                // registers by type.
                builder.Services.AddTransient<IDataMigration<IDbContext>>(sp =>
                    (IDataMigration<IDbContext>)ActivatorUtilities.CreateInstance(sp, migration.ImplementationType!));
            }
            else if (typeof(IIndexMigration<IDbContext>) == migration.ServiceType)
            {
                builder.Services.AddTransient<IIndexMigration<IDbContext>>(sp =>
                    (IIndexMigration<IDbContext>)ActivatorUtilities.CreateInstance(sp, migration.ImplementationType!));
            }
            else if (typeof(IDataSeedMigration<IDbContext>) == migration.ServiceType)
            {
                builder.Services.AddTransient<IDataSeedMigration<IDbContext>>(sp =>
                    (IDataSeedMigration<IDbContext>)ActivatorUtilities.CreateInstance(sp, migration.ImplementationType!));
            }
        }
        // The strategy's registrations are appended to the host collection, keeping their original
        // order.
        return builder;
    }
}
