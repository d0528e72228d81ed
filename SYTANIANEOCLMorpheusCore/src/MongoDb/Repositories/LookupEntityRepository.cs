/*
 * Reads lookup entities of one type from MongoDB, optionally only active ones and only those whose
 * code contains a given text, sorted by ascending Order.
 */
using ALTEVO.Core.Persistence.MongoDb;

using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Repositories;

using MongoDB.Bson;
using MongoDB.Driver;

using System.Text.RegularExpressions;

namespace SYTANIA.NEO.CL.Morpheus.Core.MongoDb.Repositories;

public class LookupEntityRepository : MongoRepository<LookupEntity, string>
    , ILookupEntityRepository
{
    public LookupEntityRepository(IDbContext dbContext) : base(dbContext) { }

    public IEnumerable<LookupEntity> GetAllByType(int lookupType, string code, bool excludeInactivebool = false)
    {
        var filter = Builders<LookupEntity>.Filter.Empty;

        filter &= Builders<LookupEntity>.Filter.Eq(e => e.Type, lookupType);

        // Inactive entries stay in the result unless this flag is set.
        if (excludeInactivebool)
        {
            filter &= Builders<LookupEntity>.Filter.Eq(e => e.IsActive, true);
        }

        if (!string.IsNullOrEmpty(code))
        {
            // The code is escaped and the pattern is unanchored, so it matches literally as a
            // case-insensitive substring; "a.b" matches "XA.BY" but not "aXb".
            filter &= Builders<LookupEntity>.Filter.Regex(e => e.Code, new BsonRegularExpression(Regex.Escape(code), "i"));
        }

        return GetCollection().Aggregate()
                  .Match(filter).SortBy(s => s.Order).ToEnumerable();
    }
}
