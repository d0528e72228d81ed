/*
 * Checks and runs a command that sets up a sequence number through ISequenceNumberService.
 * ValidateAsync checks the two identifiers, and HandleAsync repeats none of those checks: it
 * passes the command's fields straight to the service and wraps the returned boolean.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Processing;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Resources;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Commands;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers.Services;
using Microsoft.Extensions.Logging;

namespace SYTANIA.DMS.Domain.CommandHandlers
{
    public class SequenceNumberInitializeCommandHandler : BaseCommandHandler,
        ICommandHandler<SequenceNumberInitializeCommand, bool>
    {
        public SequenceNumberInitializeCommandHandler(ILogger<SequenceNumberInitializeCommandHandler> logger,
            IRuntimeContext runtimeContext,
            ISequenceNumberService sequenceNumberService) : base(logger, runtimeContext)
        {
            SequenceNumberService = sequenceNumberService;
        }
        protected ISequenceNumberService SequenceNumberService { get; }



        public async Task<ExecutionResult<bool>> HandleAsync(SequenceNumberInitializeCommand command, CancellationToken ct = default)
        {
            // All six command fields go to the service unchanged, in the order the service expects
            // them.
            var output = await SequenceNumberService.InitializeSequenceNumberAsync(command.ApplicationCode, command.AgendaId, command.SubAgenda, command.Year, command.SequenceNumber, command.Mask);

            // The status is Successful whatever the service returns, so a false output still comes
            // back as a successful result with Value false.
            return new ExecutionResult<bool>(output, ExecutionStatus.Successful);
        }
        public Task<ValidationResult> ValidateAsync(SequenceNumberInitializeCommand command, CancellationToken ct = default)
        {
            var errors = new List<ValidationError>();

            // The format argument is the offending value itself, which here is always null or
            // empty.
            if (string.IsNullOrEmpty(command.ApplicationCode))
                errors.Add(new ValidationError(string.Format(ValidationResultMessages.InvalidOrMissingId, command.ApplicationCode), new List<string>() { nameof(command.ApplicationCode) }));

            // The !errors.Any() guard reports only the first missing identifier. For example, if
            // both ApplicationCode and AgendaId are empty, the result holds one error, naming
            // ApplicationCode.
            if (!errors.Any() && string.IsNullOrEmpty(command.AgendaId))
                errors.Add(new ValidationError(string.Format(ValidationResultMessages.InvalidOrMissingId, command.AgendaId), new List<string>() { nameof(command.AgendaId) }));

            if (errors.Count > 0)
                return Task.FromResult(new ValidationResult(errors));

            // A shared, already completed success task is returned, so a passing validation
            // allocates nothing.
            return ValidationResult.SuccessfulResultTask;
        }


    }
}
