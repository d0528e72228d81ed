/*
 * Contract for an index migration handler that carries the Code and Position from
 * IMigrationHandler and changes collection indexes through a context for a user.
 */
using System;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations
{
    public interface IIndexMigration<TDbContext> : IMigrationHandler
         where TDbContext : IDbContext
    {
        /// <summary>
        /// Executes the transformation for collection index migration.
        /// </summary>
        Task ExecuteIndexMigrationAsync(IServiceProvider provider, TDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default);
    }
}
