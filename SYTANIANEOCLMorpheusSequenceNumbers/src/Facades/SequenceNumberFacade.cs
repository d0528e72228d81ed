/*
 * Turns each facade call into a command or query object and runs it through the base class. The
 * base class holds the query and command processors and the mapper. Generation and initialization
 * send commands, while listing and mask checking send queries. Each call supplies its own fallback
 * function: null, false, or an empty model collection.
 */
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Processing;
using SYTANIA.NEO.CL.Morpheus.Core;
using SYTANIA.NEO.CL.Morpheus.Core.Facades;
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Commands;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Models;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Queries;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using AutoMapper;
using ALTEVO.Core.Domain.Contracts;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Facades;

public class SequenceNumberFacade<T> : BaseFacade, ISequenceNumberFacade
    where T : class, IBaseOptions
{
    /// <summary>
    /// T is used only to select which options are injected for the base facade.
    /// </summary>
    public SequenceNumberFacade(ILogger<BaseFacade> logger, IOptions<T> options, IRuntimeContext runtimeContext,
        IQueryProcessor queryProcessor, ICommandProcessor commandProcessor, IMapper mapper) : base(logger, options,
        runtimeContext, queryProcessor, commandProcessor, mapper)
    {
    }

    public async Task<string> GetNextSequenceNumberAsync(string applicationCode, string agendaId,
        string subAgenda = null, string year = null, string mask = null, CancellationToken ct = default)
    {
        var command = new SequenceNumberGenerateCommand(applicationCode, agendaId, subAgenda, year, mask);

        // The lambda ignores its argument and yields null, in the same way that the bool methods
        // yield false.
        return await base.RunCommandAsync<SequenceNumberGenerateCommand, string, string>(command, _ => null, ct);
    }

    public async Task<bool> InitializeSequenceNumberAsync(string applicationCode, string agendaId, string subAgenda = null, string year = null, long? sequenceNumber = null,
        string mask = null,
        CancellationToken ct = default)
    {
        var command = new SequenceNumberInitializeCommand(applicationCode, agendaId, subAgenda, year, sequenceNumber, mask);

        return await base.RunCommandAsync<SequenceNumberInitializeCommand, bool, bool>(command, _ => false, ct);
    }
    
    public async Task<CollectionResult<SequenceNumberModel>> GetAllSequenceNumbersAsync(
        SequenceNumberFilter sequenceNumberFilter, BaseEntityFilter baseEntityFilter, SortingModel sortingModel, PagingFilter pagingFilter,
        CancellationToken ct = default)
    {
        var query = new GetAllSequenceNumbersQuery(sequenceNumberFilter, baseEntityFilter, sortingModel, pagingFilter);
        
        // The query yields entity collections and the caller gets model collections, a pair that
        // MappingProfile maps.
        return await base.RunQueryAsync<GetAllSequenceNumbersQuery, CollectionResult<Entities.SequenceNumber>, CollectionResult<SequenceNumberModel>>(query, _ => CreateEmptyCollectionResult<SequenceNumberModel>(), ct);
    }
    
    /// <summary>
    /// The mask has no default here, so calls made through the class type rather than the interface
    /// must pass one.
    /// </summary>
    public async Task<bool> ValidationMaskAsync(string mask, CancellationToken ct = default)
    {
        var query = new ValidMaskQuery(mask);

        return await base.RunQueryAsync<ValidMaskQuery, bool, bool>(query, _ => false, ct);
    }
}
