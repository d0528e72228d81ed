/*
 * The entry points for sequence numbers: generate the next value, initialize a counter, list
 * counters with filtering, sorting and paging, and check a mask.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Models;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Facades;

public interface ISequenceNumberFacade
{
    /// <summary>
    /// Only the application code and agenda id are required. The other scoping values and the mask
    /// default to null.
    /// </summary>
    Task<string> GetNextSequenceNumberAsync(string applicationCode, string agendaId, string subAgenda = null,
        string year = null, string mask = null, CancellationToken ct = default);
    Task<CollectionResult<SequenceNumberModel>> GetAllSequenceNumbersAsync(
        SequenceNumberFilter sequenceNumberFilter, BaseEntityFilter baseEntityFilter, SortingModel sortingModel, PagingFilter pagingFilter,
        CancellationToken ct = default);

    /// <summary>
    /// A null sequenceNumber leaves the starting value to the handler.
    /// </summary>
    Task<bool> InitializeSequenceNumberAsync(string applicationCode, string agendaId, string subAgenda = null,
        string year = null, long? sequenceNumber = null, string mask = null, CancellationToken ct = default);
    
    /// <summary>
    /// This default of null is not repeated on the implementing class.
    /// </summary>
    Task<bool> ValidationMaskAsync(string mask = null, CancellationToken ct = default);
}
