using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using ALTEVO.Core.Persistence.MongoDb.Options;
using Microsoft.Extensions.DependencyInjection;
using System.Security.Claims;

namespace ALTEVO.Core.Persistence.MongoDb.Extensions
{
    /// <summary>
    /// Fluent registration of master-data, seed and index migrations. Each Add method returns the
    /// builder so calls can be chained, and registers the migration as a singleton, so a migration
    /// type must not keep per-request state.
    /// </summary>
    public interface IMongoDbMigrationBuilder
    {
        /// <summary>
        /// Gets the service collection.
        /// </summary>
        IServiceCollection Services { get; }

        /// <summary>
        /// Registers the migration of master data as singleton which will be executed automatically when the project starting.
        /// </summary>
        IMongoDbMigrationBuilder AddMasterDataMigration<TMigration>() where TMigration : class, IDataMigration<IDbContext>;

        /// <summary>
        /// Registers the migration of master data seed as singleton which will be executed automatically when the project starting.
        /// </summary>
        IMongoDbMigrationBuilder AddMasterDataSeedMigration<TMigration>() where TMigration : class, IDataSeedMigration<IDbContext>;

        /// <summary>
        /// Registers the migration of master data index as singleton which will be executed automatically when the project starting.
        /// </summary>
        IMongoDbMigrationBuilder AddMasterIndexMigration<TMigration>() where TMigration : class, IIndexMigration<IDbContext>;
    }
}
