/*
 * Starts on-demand application migrations from only a context and a token, without the provider or
 * user that the processor takes.
 */
using ALTEVO.Core.Persistence.MongoDb.Options;
using System.Security.Claims;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations
{
    public interface IDbOnDemandMigrationProcessorSelector
    {
        Task ExecuteOnDemandMigrationForApplicationAsync(IDbContext dbContext, CancellationToken ct = default);

    }
}
