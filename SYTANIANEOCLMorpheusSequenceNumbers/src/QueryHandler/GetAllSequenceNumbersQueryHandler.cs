/*
 * Answers a query for stored sequence-number counters. It starts from the repository's entities
 * narrowed by a base entity filter, then narrows them further with any non-empty text filters. It
 * orders them by a requested field or by most recent modification, and returns one page together
 * with the total count of the filtered set.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Queries;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Repositories;
using ALTEVO.Core.Domain;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Processing;
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.QueryHandler;

public class GetAllSequenceNumbersQueryHandler : BaseQueryHandler, IQueryHandler<GetAllSequenceNumbersQuery, CollectionResult<SequenceNumber>>
{
    public GetAllSequenceNumbersQueryHandler(ILogger<BaseQueryHandler> logger
        , IRuntimeContext runtimeContext
        , ISequenceNumberReadOnlyRepository sequenceNumnberReadOnlyRepository)
        : base(logger)
    {
        RuntimeContext = runtimeContext;
        SequenceNumberReadOnlyRepository = sequenceNumnberReadOnlyRepository;
    }

    protected ISequenceNumberReadOnlyRepository SequenceNumberReadOnlyRepository { get; }
    protected IRuntimeContext RuntimeContext { get; }

    /// <summary>
    /// Filters are composed on the repository sequence before anything is read; Any, Count and the
    /// paged read then each enumerate that same composed sequence.
    /// </summary>
    public async Task<QueryResult<CollectionResult<SequenceNumber>>> HandleAsync(GetAllSequenceNumbersQuery query, CancellationToken ct = default)
    {
        // Without a base filter the query uses BaseEntityFilter.Default, the same filter applied
        // to single-counter lookups.
        var sequenceNumbers = SequenceNumberReadOnlyRepository.GetAll().ApplyBaseEntityFilter(query.BaseEntityFilter ?? BaseEntityFilter.Default);

        // SequenceNumberFilter, SortingModel and PagingFilter are read without null checks, so the
        // query must always carry all three.
        if (!string.IsNullOrEmpty(query.SequenceNumberFilter.ApplicationCode))
        {
            // Each filter is a substring match, not an equality match, and the filters combine
            // with AND.
            sequenceNumbers = sequenceNumbers.Where(x => x.ApplicationCode.Contains(query.SequenceNumberFilter.ApplicationCode));
        }

        if (!string.IsNullOrEmpty(query.SequenceNumberFilter.Agenda))
        {
            sequenceNumbers = sequenceNumbers.Where(x => x.AgendaId.Contains(query.SequenceNumberFilter.Agenda));
        }

        if (!string.IsNullOrEmpty(query.SequenceNumberFilter.SubAgenda))
        {
            sequenceNumbers = sequenceNumbers.Where(x => x.SubAgenda.Contains(query.SequenceNumberFilter.SubAgenda));
        }

        if (!string.IsNullOrEmpty(query.SequenceNumberFilter.Year))
        {
            sequenceNumbers = sequenceNumbers.Where(x => x.Year.Contains(query.SequenceNumberFilter.Year));
        }

        if (!string.IsNullOrEmpty(query.SortingModel.SortBy))
        {
            // GetPropertyExpression turns the SortBy name into a key selector; when it returns
            // null, neither branch below runs and no ordering is applied.
            var orderBy = SortingLinqExtensions.GetPropertyExpression<SequenceNumber>(Logger, query.SortingModel.SortBy!, true);
            // Direction is compared exactly with "desc" and "asc", so a value such as "DESC" or an
            // empty string also leaves the results unordered.
            if (query.SortingModel.Direction == "desc" && orderBy != null)
            {
                // The second OrderBy replaces the ModifiedOn ordering rather than adding to it, so
                // the chosen field decides the order.
                sequenceNumbers = sequenceNumbers.OrderByDescending(x => x.ModifiedOn).OrderByDescending(orderBy);
            }
            else if (query.SortingModel.Direction == "asc" && orderBy != null)
            {
                sequenceNumbers = sequenceNumbers.OrderByDescending(x => x.ModifiedOn).OrderBy(orderBy);
            }
        }

        // An empty but non-null SortBy skips both sort branches, so the results stay unsorted.
        if (query.SortingModel.SortBy == null)
        {
            sequenceNumbers = sequenceNumbers.OrderByDescending(x => x.ModifiedOn);
        }

        // An empty result returns NoData instead of an empty collection.
        if (!sequenceNumbers.Any())
        {
            return QueryResult<CollectionResult<SequenceNumber>>.NoData;
        }

        // TotalCount covers the whole filtered set before paging; for example, 25 matches with
        // Offset 20 and Limit 10 give TotalCount 25 and 5 Items.
        return new QueryResult<CollectionResult<SequenceNumber>>(new CollectionResult<SequenceNumber>
        {
            TotalCount = sequenceNumbers.Count(),
            Items = sequenceNumbers.Skip(query.PagingFilter.Offset).Take(query.PagingFilter.Limit).ToList()
        });
    }

    /// <summary>
    /// No checks are made here; every query passes validation.
    /// </summary>
    public Task<ValidationResult> ValidateAsync(GetAllSequenceNumbersQuery query, CancellationToken ct = default)
    {
        return ValidationResult.SuccessfulResultTask;
    }
}
