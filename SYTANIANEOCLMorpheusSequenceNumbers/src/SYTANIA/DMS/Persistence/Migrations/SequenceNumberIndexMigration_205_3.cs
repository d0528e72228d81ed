/*
 * Migrates each tenant's sequence-number collection. It first deletes every document whose
 * Released is false, then replaces the compound unique index with one on ApplicationCode,
 * AgendaId, SubAgenda and Year. Code comes from the class name, and Position places the migration
 * among the others. Doing the deletion before the index build means unreleased documents cannot
 * collide with the new unique key. The build still fails if two remaining non-deleted documents
 * share all four values.
 */
using ALTEVO.Core.Multitenancy.MongoDb;
using ALTEVO.Core.Persistence.MongoDb.Migrations;
using SYTANIA.NEO.CL.Morpheus.Core.MongoDb;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;
using MongoDB.Driver;
using System.Security.Claims;

namespace SYTANIA.DMS.Persistence.Migrations
{
    public class SequenceNumberIndexMigration_205_3 : IIndexMigration<ITenantDbContext>
    {
        private const string OLD_INDEX_SEQUENCE_NUMBER_NAME = "IX_SequenceNumber_ApplicationCode_AgendaId_Year";
        private const string INDEX_SEQUENCE_NUMBER_NAME = "IX_SequenceNumber_ApplicationCode_AgendaId_SubAgenda_Year";
        public string Code => GetType().Name;

        public DateTime Position => new DateTime(2024, 02, 27);

        public async Task ExecuteIndexMigrationAsync(IServiceProvider provider, ITenantDbContext dbContext, ClaimsPrincipal user, CancellationToken ct = default)
        {
            await dbContext.GetCollection<SequenceNumber>().DeleteManyAsync(x => x.Released == false);
            await EnsureCreateIndex(dbContext.GetCollection<SequenceNumber>(), ct);

        }
        private async Task EnsureCreateIndex(IMongoCollection<SequenceNumber> collection, CancellationToken ct)
        {
            // Dropping both the old three-key index and the new name lets a rerun rebuild the
            // index with the current options instead of clashing with an existing definition;
            // TryDropOneAsync tolerates either index being absent.
            await collection.Indexes.TryDropOneAsync(OLD_INDEX_SEQUENCE_NUMBER_NAME);
            await collection.Indexes.TryDropOneAsync(INDEX_SEQUENCE_NUMBER_NAME);
            // Uniqueness applies only to documents with Deleted false. A deleted document and a
            // live one with the same four keys can therefore coexist.
            var partial = Builders<SequenceNumber>.Filter.Eq(t => t.Deleted, false);
            var indexOptions = new CreateIndexOptions<SequenceNumber>
            {
                Unique = true,
                PartialFilterExpression = partial,
                Name = INDEX_SEQUENCE_NUMBER_NAME
            };
            // Key order matters for queries that use the index: prefixes such as ApplicationCode
            // plus AgendaId can use it, while Year alone cannot.
            var keys = Builders<SequenceNumber>.IndexKeys
             .Ascending(t => t.ApplicationCode)
             .Ascending(t => t.AgendaId)
             .Ascending(t => t.SubAgenda)
             .Ascending(t => t.Year);
            var model = new CreateIndexModel<SequenceNumber>(keys, indexOptions);
            await collection.Indexes.CreateOneAsync(model,
           new CreateOneIndexOptions(),
           ct);
        }

    }
}
