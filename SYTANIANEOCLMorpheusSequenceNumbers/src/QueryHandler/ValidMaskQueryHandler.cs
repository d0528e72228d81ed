/*
 * Answers a ValidMaskQuery by rejecting null or empty masks in ValidateAsync and otherwise passing
 * the mask to the service's ValidationMaskAsync, wrapping the boolean in a QueryResult. The
 * handler keeps no state beyond the injected service.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Queries;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Resources;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Services;
using ALTEVO.Core.Processing;
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.QueryHandler;

public class ValidMaskQueryHandler : BaseQueryHandler, IQueryHandler<ValidMaskQuery, bool>
{
    public ValidMaskQueryHandler(
        ILogger<ValidMaskQueryHandler> logger,
        ISequenceNumberService sequenceNumberService)
        : base(logger)
    {
        SequenceNumberService = sequenceNumberService;
    }

    protected ISequenceNumberService SequenceNumberService { get; }

    public async Task<QueryResult<bool>> HandleAsync(ValidMaskQuery query, CancellationToken ct = default)
    {
        // A mask with an unknown key, or with more than one separator inside a placeholder, makes
        // the service throw MaskException rather than yield false.
        var result = await SequenceNumberService.ValidationMaskAsync(query.Mask);

        return new(result);
    }

    public Task<ValidationResult> ValidateAsync(ValidMaskQuery query, CancellationToken ct = default)
    {
        var validationErrors = new List<ValidationError>();
        // This check also catches null, which would otherwise make Regex.Matches throw
        // ArgumentNullException inside the service.
        if (string.IsNullOrEmpty(query.Mask))
        {
            validationErrors.Add(new ValidationError(string.Format(Messages.MaskIsEmpty, query.Mask), new[] { nameof(query.Mask) }));
        }

        if (validationErrors.Any())
        {
            return Task.FromResult(new ValidationResult(validationErrors));
        }

        return ValidationResult.SuccessfulResultTask;
    }
}
