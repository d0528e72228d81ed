/*
 * Registers what MongoDB migrations need: a scoped holder for the current application info, a
 * transient IMongoDbApplicationInfo read from that holder, and a singleton migration processor. It
 * then returns a builder over the same service collection.
 */
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using Microsoft.Extensions.DependencyInjection;

namespace ALTEVO.Core.Persistence.MongoDb.Extensions;

public static class MigrationsServiceCollectionExtensions
{
    public static IMongoDbMigrationBuilder AddMongoDbMigration(this IServiceCollection services)
    {
        services.AddMongoDbApplicationInfo();

        services.AddSingleton<IDbMigrationProcessor, DbMigrationProcessor>();

        return new MongoDbMigrationBuilder(services);
    }

    public static IServiceCollection AddMongoDbApplicationInfo(this IServiceCollection services)
    {
        services.AddScoped<MongoDbApplicationInfoHolder>();
        // The factory reads the holder's Info each time it is resolved, so code in a scope sees
        // whatever the processor set on that scope's holder.
        services.AddTransient<IMongoDbApplicationInfo>(sp => sp.GetRequiredService<MongoDbApplicationInfoHolder>().Info);
  
        return services;
    }
}
