using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Multitenancy.MongoDb;
using ALTEVO.Core.Persistence.MongoDb;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Repositories;
using Microsoft.Extensions.Logging;
using MongoDB.Bson;
using MongoDB.Driver;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.MongoDb.Repositories;

/// <summary>
/// Provides a concrete implementation of the <see cref="ISequenceNumberRepository"/> interface for managing
/// instances of <see cref="SequenceNumber"/> in MongoDB, utilizing the application's data context and logging
/// infrastructure.
/// </summary>
/// <remarks>This repository class is typically used to perform data access operations such as querying,
/// updating, and deleting <see cref="SequenceNumber"/> entities within a MongoDB database. It inherits
/// standard repository functionality from <see cref="MongoRepository{T}"/> and implements the
/// additional contract defined by <see cref="ISequenceNumberRepository"/>. Ensure that the supplied
/// <paramref name="tenantDbContext"/> and <paramref name="logger"/> parameters are properly configured before using
/// this repository in application code.</remarks>
public class SequenceNumberRepository : MongoRepository<SequenceNumber, string>, ISequenceNumberRepository
{
    public SequenceNumberRepository(ILogger<SequenceNumberRepository> logger, ITenantDbContext tenantDbContext) :
        base(tenantDbContext)
    {
        Logger = logger;
    }

    private ILogger<SequenceNumberRepository> Logger { get; }

    /// <summary>
    /// Increments the counter for this application, agenda, sub-agenda and year, and returns the
    /// updated document.
    /// </summary>
    public async Task<SequenceNumber> GetNextSequenceNumberAsync(string applicationId, string agendaId, string subAgenda, string year, string mask, CancellationToken ct)
    {
        // All four keys must match exactly, so a null sub-agenda or year only matches a counter
        // stored with the same null value.
        var filter = Builders<SequenceNumber>.Filter.Eq(sn => sn.ApplicationCode, applicationId) &
                     Builders<SequenceNumber>.Filter.Eq(sn => sn.AgendaId, agendaId) & Builders<SequenceNumber>.Filter.Eq(sn => sn.SubAgenda, subAgenda) &
                     Builders<SequenceNumber>.Filter.Eq(sn => sn.Year, year);


        var update = Builders<SequenceNumber>.Update
            .Combine(
                Builders<SequenceNumber>.Update.Inc(a => a.LastSequenceNumber, 1)
            );
        
        // A null or empty mask leaves the stored mask as it is; a non-empty mask overwrites it in
        // the same atomic update.
        if (!string.IsNullOrEmpty(mask))
        {
            update = update.Set(a => a.Mask, mask);
        }

        // FindOneAndUpdate matches and increments in one server-side operation, so concurrent
        // callers never get the same number. If no counter matches the filter, nothing is created
        // and the result is null.
        return await GetCollection().FindOneAndUpdateAsync(
            filter,
            update,
            new FindOneAndUpdateOptions<SequenceNumber>
            {
                ReturnDocument = ReturnDocument.After
            },
            ct);
    }
}
