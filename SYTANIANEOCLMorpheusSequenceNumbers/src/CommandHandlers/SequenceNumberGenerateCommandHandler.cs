/*
 * Produces the next sequence number for a request. ValidateAsync requires an application code and
 * then an agenda id. HandleAsync passes all five command values to the sequence-number service and
 * wraps the returned string as a successful result. HandleAsync does no checks of its own, so
 * empty values reach the service unless validation has run first.
 */
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Processing;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Resources;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Commands;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Services;
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.SequenceNumbers.CommandHandlers;

public class SequenceNumberGenerateCommandHandler : BaseCommandHandler,
    ICommandHandler<SequenceNumberGenerateCommand, string>
{
    public SequenceNumberGenerateCommandHandler(ILogger<SequenceNumberGenerateCommandHandler> logger,
        IRuntimeContext runtimeContext, ISequenceNumberService sequenceNumberService) : base(logger, runtimeContext)
    {
        SequenceNumberService = sequenceNumberService;
    }

    protected ISequenceNumberService SequenceNumberService { get; }

    public async Task<ExecutionResult<string>> HandleAsync(SequenceNumberGenerateCommand command,
        CancellationToken ct = default)
    {
        var result =
            await SequenceNumberService.GetNextSequenceNumberAsync(command.ApplicationCode, command.AgendaId,
                command.SubAgenda, command.Year, command.Mask, ct);
        
        // The status is Successful whatever the service returns, so a null string also comes back
        // as a success.
        return new ExecutionResult<string>(result, ExecutionStatus.Successful);
    }

    public Task<ValidationResult> ValidateAsync(SequenceNumberGenerateCommand command,
        CancellationToken ct = default)
    {
        var validationResult = new List<ValidationError>();

        if (string.IsNullOrEmpty(command.ApplicationCode))
            validationResult.Add(new ValidationError(
                string.Format(ValidationResultMessages.InvalidOrMissingId, command.ApplicationCode),
                new[] { nameof(command.ApplicationCode) }));

        // AgendaId is checked only after ApplicationCode passes, so at most one error is reported.
        // For example, if both are empty, only the ApplicationCode error is returned.
        if (!validationResult.Any() && string.IsNullOrEmpty(command.AgendaId))
            validationResult.Add(new ValidationError(
                string.Format(ValidationResultMessages.InvalidOrMissingId, command.AgendaId), new[] { nameof(command.AgendaId) }));

        return validationResult.Count > 0
            ? Task.FromResult(new ValidationResult(validationResult))
            : ValidationResult.SuccessfulResultTask;
    }
}
