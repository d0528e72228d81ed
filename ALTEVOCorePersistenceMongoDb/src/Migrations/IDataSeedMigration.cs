/*
 * Contract for a seed migration handler that carries the Code and Position from IMigrationHandler
 * and seeds data through a context for a user.
 */
using System;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations
{
    public interface IDataSeedMigration<TDbContext> : IMigrationHandler
        where TDbContext : IDbContext
    {
        /// <summary>
        /// Executes the transformation for data seed migration.
        /// </summary>
        Task ExecuteDataSeedMigrationAsync(IServiceProvider provider, TDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default);
    }
}
