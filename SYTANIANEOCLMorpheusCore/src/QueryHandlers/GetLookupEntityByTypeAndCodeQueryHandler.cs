/*
 * Answers a lookup-by-type-and-code query through a read-only repository. Validation rejects a
 * missing code, and handling returns the first matching entity or NoData when nothing matches.
 */
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Processing;

using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Queries;
using SYTANIA.NEO.CL.Morpheus.Core.Repositories;
using SYTANIA.NEO.CL.Morpheus.Core.Resources;

using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.Core.QueryHandlers;

public class GetLookupEntityByTypeAndCodeQueryHandler : BaseQueryHandler, IQueryHandler<GetLookupEntityByTypeAndCodeQuery, LookupEntity>
{
    public GetLookupEntityByTypeAndCodeQueryHandler(ILogger<BaseQueryHandler> logger,
                                                    ILookupEntityReadOnlyRepository integratorEnumReadOnlyRepository)
        : base(logger)
    {
        IntegratorEnumReadOnlyRepository = integratorEnumReadOnlyRepository;
    }

    protected ILookupEntityReadOnlyRepository IntegratorEnumReadOnlyRepository { get; }

    public async Task<QueryResult<LookupEntity>> HandleAsync(GetLookupEntityByTypeAndCodeQuery query, CancellationToken ct = default)
    {
        var results = IntegratorEnumReadOnlyRepository
            .Get(x => x.Type.Equals(query.LookupType)
                   && x.Code.Equals(query.Code));

        // An empty match is reported as NoData rather than an error; when several entities share
        // the type and code, only the first one returned is used.
        if (!results.Any())
        {
            return QueryResult<LookupEntity>.NoData;
        }

        return new QueryResult<LookupEntity>(results.First());
    }

    public Task<ValidationResult> ValidateAsync(GetLookupEntityByTypeAndCodeQuery query, CancellationToken ct = default)
    {
        var validationErrors = new List<ValidationError>();

        // Only the code is checked. A null or empty code is reported against the Code member with
        // the invalid-or-missing-id message, while any lookup type is accepted.
        if (string.IsNullOrEmpty(query.Code))
        {
            validationErrors.Add(new ValidationError(ValidationResultMessages.InvalidOrMissingId, new[] { nameof(query.Code) }));
        }

        // Without errors, the shared successful result task is returned instead of a new result.
        return validationErrors.Any()
            ? Task.FromResult(new ValidationResult(validationErrors))
            : ValidationResult.SuccessfulResultTask;
    }
}
