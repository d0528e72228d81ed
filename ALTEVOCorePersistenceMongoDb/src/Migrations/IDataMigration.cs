/*
 * Contract for a data migration handler that carries the Code and Position from IMigrationHandler
 * and transforms data through a context for a user.
 */
using System;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations
{
    public interface IDataMigration<TDbContext> : IMigrationHandler
         where TDbContext : IDbContext
    {
        /// <summary>
        /// Executes the transformation for data migration.
        /// </summary>
        Task ExecuteDataMigrationAsync(IServiceProvider provider, TDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default);
    }
}
