/*
 * Skips one queued integration job in two steps that run under different tenants. First, in a
 * service scope of the command's tenant, the queue record is loaded by ProcessId and, only while
 * FinishedOn is still null, stamped Skipped with the current UTC time and the scope's user, then
 * saved. Only if that save reports success does the handler ask SpaceOwnerClient for the owner
 * tenant and delete the queue-info entry with the same ProcessId in a scope of that tenant. Both
 * scopes carry the caller's trace id. ValidateAsync requires ProcessId and TenantId.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Processing;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Integration.Commands;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Repositories;
using SYTANIA.NEO.CL.Morpheus.Integration.Resources;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Logging;
using CoreMessages = SYTANIA.NEO.CL.Morpheus.Core.Resources.Messages;

namespace SYTANIA.NEO.CL.Morpheus.Integration.CommandHandlers
{
    /// <summary>
    /// Skips a job that has not finished: it is marked finished as Skipped in the tenant's queue and
    /// leaves the owner tenant's queue, so IntegrationBackgroundService no longer runs it.
    /// </summary>
    public class IntegrationProcessQueueSkipCommandHandler : BaseCommandHandler, ICommandHandler<IntegrationProcessQueueSkipCommand, bool>
    {
        /// <summary>
        /// Repositories are not injected here; each step resolves its own from the scope that
        /// RunAsService opens for its tenant.
        /// </summary>
        public IntegrationProcessQueueSkipCommandHandler(ILogger<IntegrationProcessQueueSkipCommandHandler> logger, IRuntimeContext runtimeContext,
            ISpaceOwnerClient spaceOwnerClient, IServiceProvider serviceProvider) : base(logger, runtimeContext)
        {
            SpaceOwnerClient = spaceOwnerClient;
            ServiceProvider = serviceProvider;
        }

        protected ISpaceOwnerClient SpaceOwnerClient { get; }
        protected IServiceProvider ServiceProvider { get; }

        public async Task<ExecutionResult<bool>> HandleAsync(IntegrationProcessQueueSkipCommand command, CancellationToken ct = default)
        {
            var skipped = await ServiceProvider.RunAsService(async (scope, ct) =>
            {
                var repository = scope.ScopeProvider.GetRequiredService<IIntegrationProcessQueueRepository>();
                var integrationProcess = repository.Get(x => x.Id.Equals(command.ProcessId)).FirstOrDefault();
                // A missing record or one already finished yields false, so skipping the same job
                // twice returns the wrong-state error the second time.
                if (integrationProcess == null || integrationProcess.FinishedOn != null)
                    return false;

                integrationProcess.IntegrationExecutionResult = IntegrationExecutionResult.Skipped;
                integrationProcess.FinishedOn = DateTime.UtcNow;
                integrationProcess.Touched(scope.RuntimeContext.Security.User);
                // The bool from UpdateAsync becomes skipped, so a save that reports false also
                // ends in the wrong-state error.
                return await repository.UpdateAsync(integrationProcess, ct);
            }, command.TenantId, RuntimeContext.Trace?.TraceId, ct);

            if (!skipped)
                return new ExecutionResult<bool>(new InvalidOperationException(Messages.IntegrationProcessQueueRecordWrongState));

            var ownerTenantId = await SpaceOwnerClient.GetTenantIdAsync(ct);
            // The delete's outcome is not read; once the record was marked, the handler returns
            // true.
            await ServiceProvider.RunAsService(async (scope, ct) =>
                await scope.ScopeProvider.GetRequiredService<IIntegrationQueueInfoRepository>().DeleteAsync(command.ProcessId, ct),
                ownerTenantId, RuntimeContext.Trace?.TraceId, ct);

            return new ExecutionResult<bool>(true);
        }

        /// <summary>
        /// Both checks run, so a command missing both ids gets two errors; an empty string counts
        /// as missing, the same as null.
        /// </summary>
        public Task<ValidationResult> ValidateAsync(IntegrationProcessQueueSkipCommand command, CancellationToken ct = default)
        {
            var errors = new List<ValidationError>();

            if (string.IsNullOrEmpty(command.ProcessId))
                errors.Add(new ValidationError(string.Format(CoreMessages.InvalidOrMissingProperty, "ProcessId"), new[] { "ProcessId" }));

            if (string.IsNullOrEmpty(command.TenantId))
                errors.Add(new ValidationError(string.Format(CoreMessages.InvalidOrMissingProperty, "TenantId"), new[] { "TenantId" }));

            return errors.Any() ? Task.FromResult(new ValidationResult(errors)) : ValidationResult.SuccessfulResultTask;
        }
    }
}
