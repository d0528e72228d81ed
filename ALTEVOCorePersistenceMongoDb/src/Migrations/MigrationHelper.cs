/*
 * Helper for index migrations that drops an index by name only if the collection has one with that
 * name; otherwise it returns a completed task.
 */
using MongoDB.Driver;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.Persistence.MongoDb.Migrations;

public static class MigrationHelper
{
    public static Task DropIndexIfExistsAsync<TDocument>(IMongoCollection<TDocument> collection,
        string indexName, CancellationToken ct)
    {
        var dropOptions = new DropIndexOptions();

        // The index list is fetched synchronously and each entry's "name" is compared. The drop
        // itself receives a default token instead of ct.
        if (collection.Indexes.List(ct)
            .ToList()
            .Any(r => r["name"] == indexName))
            return collection.Indexes.DropOneAsync(indexName, dropOptions, default(CancellationToken));

        return Task.CompletedTask;
    }
}
