/*
 * Contract for running migrations from connection options, on demand for an application, or
 * against an existing context, each with a service provider and a user.
 */
using ALTEVO.Core.Persistence.MongoDb.Options;
using System;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations
{
    public interface IDbMigrationProcessor
    {
        /// <summary>
        /// Unlike the other two members, this one takes connection options instead of a context.
        /// </summary>
        Task ExecuteMigrationsAsync(IServiceProvider provider, MongoDbConnectionOptions options, ClaimsPrincipal user, CancellationToken ct = default);
        Task ExecuteOnDemandMigrationForApplicationAsync(IServiceProvider serviceProvider, IDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default);
        Task ExecuteMigrationAsync(IServiceProvider serviceProvider, IDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default);

    }
}
