using Microsoft.Extensions.DependencyInjection;
using ALTEVO.Core.Persistence.MongoDb.Migrations;

namespace ALTEVO.Core.Persistence.MongoDb.Extensions;

/// <summary>
/// Default implementation of the migration builder interface.
/// </summary>
public class MongoDbMigrationBuilder : IMongoDbMigrationBuilder
{
    /// <summary>
    /// Initializes a new instance of the <see cref="MongoDbMigrationBuilder"/> class.
    /// </summary>
    /// <param name="services">The service collection to be configured.</param>
    public MongoDbMigrationBuilder(IServiceCollection services)
    {
        // The same collection is shared with the caller; registrations are added to it directly,
        // with no copy.
        Services = services;
    }

    /// <summary>
    /// Gets the service collection of this migration builder.
    /// </summary>
    public IServiceCollection Services { get; }

    /// <summary>
    /// Adds a data migration to this builder.
    /// </summary>
    /// <typeparam name="TMigration">The type of the data migration to be added.</typeparam>
    /// <returns>The same builder to allow chaining the configuration process.</returns>
    public IMongoDbMigrationBuilder AddMasterDataMigration<TMigration>()
        where TMigration : class, IDataMigration<IDbContext>
    {
        // Transient, so each resolution of the migration enumerable gets new instances; repeated
        // calls with the same type register it twice.
        Services.AddTransient<IDataMigration<IDbContext>, TMigration>();
        return this;
    }

    /// <summary>
    /// Adds a data seed migration to this builder.
    /// </summary>
    /// <typeparam name="TMigration">The type of the data seed migration to be added.</typeparam>
    /// <returns>The same builder to allow chaining the configuration process.</returns>
    public IMongoDbMigrationBuilder AddMasterDataSeedMigration<TMigration>()
        where TMigration : class, IDataSeedMigration<IDbContext>
    {
        // Seed migrations are registered under their own service type, separate from data and
        // index migrations.
        Services.AddTransient<IDataSeedMigration<IDbContext>, TMigration>();
        return this;
    }

    /// <summary>
    /// Adds an index migration to this builder.
    /// </summary>
    /// <typeparam name="TMigration">The type of the index migration to be added.</typeparam>
    /// <returns>The same builder to allow chaining the configuration process.</returns>
    public IMongoDbMigrationBuilder AddMasterIndexMigration<TMigration>()
        where TMigration : class, IIndexMigration<IDbContext>
    {
        // Index migrations are kept apart from data migrations so they can be resolved
        // independently.
        Services.AddTransient<IIndexMigration<IDbContext>, TMigration>();
        return this;
    }
}
