/*
 * Storage for sequence counters that adds an atomic next-value operation to the standard and
 * read-only repository contracts.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Persistence;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Repositories;

public interface ISequenceNumberRepository : IRepository<SequenceNumber, string>,
    ISequenceNumberReadOnlyRepository
{
    /// <summary>
    /// The MongoDB version increments the matching counter and sets a non-empty mask, returning the
    /// document after the update, or null when nothing matches.
    /// </summary>
    Task<SequenceNumber> GetNextSequenceNumberAsync(string applicationId, string agendaId, string subAgenda, string year, string mask, CancellationToken ct);
}
