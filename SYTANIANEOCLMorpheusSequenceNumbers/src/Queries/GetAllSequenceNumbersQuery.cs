/*
 * Bundles the four inputs for listing sequence numbers into one immutable query object, answered
 * with a CollectionResult of SequenceNumber entities. The values are set once in the constructor
 * and only exposed through getters.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Models;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Entities;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Models;
using ALTEVO.Core.Domain.Contracts;
using ALTEVO.Core.Paging.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.Core.Processing;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Queries;

public class GetAllSequenceNumbersQuery : IQuery<CollectionResult<SequenceNumber>>
{
    /// <summary>
    /// The arguments are stored as given, with no null checks, so any of the four filters can
    /// arrive null.
    /// </summary>
    public GetAllSequenceNumbersQuery(SequenceNumberFilter sequenceNumberFilter, BaseEntityFilter baseEntityFilter, SortingModel sortingModel, PagingFilter pagingFilter)
    {
        SequenceNumberFilter = sequenceNumberFilter;
        BaseEntityFilter = baseEntityFilter;
        SortingModel = sortingModel;
        PagingFilter = pagingFilter;
    }

    public PagingFilter PagingFilter { get;  }

    public BaseEntityFilter BaseEntityFilter { get; }

    public SortingModel SortingModel { get; }

    public SequenceNumberFilter SequenceNumberFilter { get; }
}
