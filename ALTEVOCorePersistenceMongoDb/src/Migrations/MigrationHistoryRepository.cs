/*
 * Repository over migration history items, built from the given database context.
 */
namespace ALTEVO.Core.Persistence.MongoDb.Migrations;

public class MigrationHistoryRepository : MongoRepository<MigrationHistoryItem, string>
{
    public MigrationHistoryRepository(IDbContext dbContext) : base(dbContext)
    {
    }
}
