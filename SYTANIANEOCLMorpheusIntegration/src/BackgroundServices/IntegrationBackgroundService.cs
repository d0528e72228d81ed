/*
 * Runs a polling loop that executes queued integration processes for a space owner. Each pass
 * frees finished slots by recording their task status, then fetches pending queue entries for the
 * owner's tenants and starts them on the thread pool. At most ten run at once, and no two running
 * processes share a type. A failed process is rescheduled with exponential backoff until its
 * repetition limit is reached. Its queue-info entry in the owner tenant is deleted once it
 * finishes, and the loop ends only when nothing is running and that queue is empty.
 */
using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Interfaces;
using SYTANIA.NEO.CL.Morpheus.Integration.Repositories;
using SYTANIA.NEO.CL.Morpheus.Integration.Resources;
using Microsoft.Extensions.DependencyInjection;
using System.Diagnostics;
using System.Reflection;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Domain;
using Microsoft.Extensions.Logging;
using ALTEVO.Core.Identity;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Core.Bases;

namespace SYTANIA.NEO.CL.Morpheus.Integration.BackgroundServices
{
    public class IntegrationBackgroundService : BaseBackgroundService
    {
        /// <summary>
        /// Passed to the base class as its run period.
        /// </summary>
        private static readonly int runPeriodSeconds = 10;
        private static readonly int delaySeconds = 2;
        /// <summary>
        /// Cap on concurrent integration tasks, also used to size each fetch from the free slots
        /// left.
        /// </summary>
        private static readonly int maximumTasks = 10;
        /// <summary>
        /// Base of the retry backoff, which is (2^NumberRepetitions) × 10 s: with NumberRepetitions
        /// 0 the retry is due 10 s later, and with 3 it is due 80 s later.
        /// </summary>
        private static readonly int repeatIntervalSeconds = 10;
        /// <summary>
        /// A failing run with NumberRepetitions 9 gives 9 + 1 = 10, which is not below 10, so the
        /// process is closed as ExceededRepetitions instead of being retried.
        /// </summary>
        private static readonly int maxNumberOfRepetitions = 10;
        protected static readonly DiagnosticListener DiagnosticListener = new(nameof(IntegrationBackgroundService));

        public IntegrationBackgroundService(ILogger<IntegrationBackgroundService> logger,
            IServiceProvider serviceProvider,
            ISpaceOwnerClient spaceOwnerClient,
            IApiClientHelper apiClientHelper) : base(logger,
                serviceProvider,
                spaceOwnerClient,
                apiClientHelper,
                TimeSpan.FromSeconds(runPeriodSeconds))
        {

        }

        protected override async Task ExecuteTaskAsync(string ownerTenantId, string ownerOrganizationId, string ownerOrganizationCode, CancellationToken ct)
        {
            // Ids are excluded from the next fetch, and Type keeps a single running task per
            // integration type.
            List<(string TenantId, string Type, string IntegrationProcessQueueId, Task Task)> runningIntegrationTasks = new();
            var activity = DiagnosticListener.StartActivity(new Activity(nameof(IntegrationBackgroundService)), ActivityKind.Internal);
            do
            {
                #region verif if max number of tasks is exceeded
                // When every slot is taken, this waits for any task to finish rather than polling,
                // so the completion sweep below has something to free.
                if (runningIntegrationTasks.Any() && runningIntegrationTasks.Count == maximumTasks)
                {
                    await Task.WhenAny(runningIntegrationTasks.Select(x => x.Task));
                }
                #endregion

                #region verif and mark integration process queues as done
                // The loop reassigns the variable to a filtered copy instead of removing items, so
                // the list being enumerated is never modified during the foreach.
                foreach (var runningIntegrationTask in runningIntegrationTasks)
                {
                    if (runningIntegrationTask.Task.IsCompleted)
                    {

                        // Written under the contractor's tenant, where the process entity is
                        // stored.
                        await MarkIntegrationProcessQueueAsDoneAsync(ownerTenantId, runningIntegrationTask.TenantId, runningIntegrationTask.IntegrationProcessQueueId, runningIntegrationTask.Task, activity, ct);
                        runningIntegrationTasks = runningIntegrationTasks.Where(x => x.IntegrationProcessQueueId != runningIntegrationTask.IntegrationProcessQueueId).ToList();
                    }
                }
                #endregion

                #region recover integration process queues
                // Asks only for as many items as there are free slots.
                var recoveredIntegrationProcesses = await GetDataToProcessAsync(ownerTenantId, runningIntegrationTasks.Select(x => (x.Type, x.IntegrationProcessQueueId)).ToList(), maximumTasks - runningIntegrationTasks.Count, activity, ct);
                #endregion

                #region verify if integration process queue is running
                foreach (var integrationRecord in recoveredIntegrationProcesses)
                {
                    // Also skips a second item of the same type within one fetched batch, because
                    // the first one is already added to the list when the second is checked.
                    if (runningIntegrationTasks.Count < maximumTasks && !runningIntegrationTasks.Any(x => x.IntegrationProcessQueueId.Equals(integrationRecord.Id) || x.Type.Equals(integrationRecord.Type)))
                    {
                        runningIntegrationTasks.Add((
                                TenantId: integrationRecord.ContractorInfo.TenantId,
                                Type: integrationRecord.Type,
                                IntegrationProcessQueueId: integrationRecord.Id,
                                Task: Task.Run(() => ExecuteSelectedIntegrationAsync(ownerTenantId, integrationRecord.ContractorInfo.TenantId, integrationRecord.ContractorInfo.OrganizationId, integrationRecord.ContractorInfo.OrganizationCode, integrationRecord, activity, ct))
                            ));
                        Logger.LogInformation($"Started Integration Process - Id:'{integrationRecord.Id}', Type: '{integrationRecord.Type}'.");
                    }
                }
                #endregion

                #region wait before continue
                // When all slots are full there is no sleep, because the next pass blocks on
                // Task.WhenAny instead.
                if (runningIntegrationTasks.Count != maximumTasks)
                    await Task.Delay(TimeSpan.FromSeconds(delaySeconds));
                #endregion
            }
            // The repository is queried only when no tasks are running, because || short-circuits.
            while (runningIntegrationTasks.Any() || (
                await HasDataToProcessAsync(ownerTenantId, activity, ct)));
            DiagnosticListener.StopActivity(activity, null);
        }

        private Task<bool> HasDataToProcessAsync(string ownerTenantId, Activity activity, CancellationToken ct = default)
        {
            async Task<bool> function(IRuntimeContextScope scope, CancellationToken ct)
            {
                // Counts every queue-info entry, including ones that are still waiting for a
                // backoff time.
                return scope.ScopeProvider.GetRequiredService<IIntegrationQueueInfoReadOnlyRepository>().Get(x => true).Any();
            };
            return this.RunAsService(function, ownerTenantId, activity.TraceId.ToString(), ct);
        }

        private async Task<IEnumerable<IntegrationProcessQueue>> GetDataToProcessAsync(string ownerTenantId, List<(string Type, string Id)> excludedRecords, int count, Activity activity, CancellationToken ct)
        {
            async Task<List<string>> function(IRuntimeContextScope scope, CancellationToken ct)
            {
                // Reads the owner's queue-info entries oldest first and returns up to twice the
                // free slots as tenant ids; for example, 3 free slots gives up to 6.
                return scope.ScopeProvider.GetRequiredService<IIntegrationQueueInfoReadOnlyRepository>().Get(x => !excludedRecords.Any(i => i.Id.Equals(x.Id))).OrderBy(x => x.CreatedOn).Take(count * 2).Select(x => x.RepositoryTenantId).ToList();
            };
            var tenantsToProcess = await this.RunAsService(function, ownerTenantId, activity.TraceId.ToString(), ct);

            var resultIntegrations = new List<IntegrationProcessQueue>();
            foreach (var tenantId in tenantsToProcess)
            {
                async Task<List<IntegrationProcessQueue>> function2(IRuntimeContextScope scope, CancellationToken ct)
                {
                    // Only unfinished items whose type is not running and whose ExecutionOn is
                    // empty or already past are returned, which is how the retry backoff is
                    // honoured.
                    return scope.ScopeProvider.GetRequiredService<IIntegrationProcessQueueReadOnlyRepository>().Get(x => x.FinishedOn == null && !excludedRecords.Any(i => i.Type.Equals(x.Type)) && (x.ExecutionOn == null || x.ExecutionOn <= DateTime.UtcNow)).OrderBy(x => x.ModifiedOn).Take(count).ToList();
                };
                var integrationProcessQueues = await this.RunAsService(function2, tenantId, activity.TraceId.ToString(), ct);
                if (integrationProcessQueues.Any())
                {
                    resultIntegrations.AddRange(integrationProcessQueues.ToList());
                }
            }
            // Batches from all tenants are merged and ordered by ModifiedOn, so the least recently
            // touched items are started first.
            return resultIntegrations.OrderBy(x => x.ModifiedOn);
        }

        private async Task ExecuteSelectedIntegrationAsync(string ownerTenantId, string targetTenantId, string targetOrganizationId, string targetOrganizationCode, IntegrationProcessQueue integrationProcess, Activity activity, CancellationToken ct)
        {
            #region enrich with telemetry
            // The child activity is named after the queue id, and its trace id is used for the job
            // scope.
            var processActivity = DiagnosticListener.StartActivity(new Activity(integrationProcess.Id), ActivityKind.Internal);
            #endregion

            #region Background Job
            await this.RunAsService(async (scope, ct) =>
            {
                var integrationProcessFacade = scope.ScopeProvider.GetRequiredService<IBaseIntegrationProcessFacade>();
                var integrationRepository = scope.ScopeProvider.GetRequiredService<IIntegrationProcessQueueRepository>();
                // GetService, unlike GetRequiredService, gives null if none is registered, so the
                // exceeded notification is optional.
                var integrationConsumer = scope.ScopeProvider.GetService<IBaseIntegrationConsumer>();
                var stopwatch = Stopwatch.StartNew();

                integrationProcess.ExecutionOn = DateTime.UtcNow;
                try
                {
                    #region run integration process process
                    // The facade method whose name equals the process Type is resolved by
                    // reflection. If none exists, the invocation throws and the error is handled
                    // as a failed run.
                    var integrationMethod = (integrationProcessFacade).GetType().GetMethod(integrationProcess.Type)!;

                    // The facade method receives the stored Data, the contractor Source and the
                    // token, and its result is read as an IntegrationExecutionResult.
                    object? response = await (Task<object>)integrationMethod.InvokeAsync(integrationProcessFacade, integrationProcess.Data, integrationProcess.ContractorInfo.Source, ct);
                    integrationProcess.IntegrationExecutionResult = (IntegrationExecutionResult)response!;
                    // Success and Skipped both complete the process. For any other non-Error
                    // status neither branch runs, so FinishedOn stays null and the item can be
                    // fetched again.
                    if (integrationProcess.IntegrationExecutionResult?.Status == IntegrationExecutionStatus.Success || integrationProcess.IntegrationExecutionResult?.Status == IntegrationExecutionStatus.Skipped)
                    {
                        #region log results
                        integrationProcess.TotalTime = stopwatch.Elapsed;
                        integrationProcess.TotalTimeLong = stopwatch.ElapsedMilliseconds;
                        integrationProcess.FinishedOn = DateTime.UtcNow;
                        integrationProcess.Message = null;
                        #endregion
                    }
                    else if (integrationProcess.IntegrationExecutionResult?.Status == IntegrationExecutionStatus.Error)
                    {
                        // Errors are rethrown so that they follow the same retry path in the catch
                        // as exceptions thrown by the facade.
                        if (integrationProcess.IntegrationExecutionResult.Exception is not null)
                        {
                            if (string.IsNullOrEmpty(integrationProcess.IntegrationExecutionResult.ErrorMessage))
                            {
                                // The exception message is copied only when the result carries no
                                // message of its own.
                                integrationProcess.IntegrationExecutionResult.ErrorMessage = integrationProcess.IntegrationExecutionResult.Exception.Message ?? integrationProcess.IntegrationExecutionResult.Exception.InnerException?.Message;
                            }
                            throw integrationProcess.IntegrationExecutionResult.Exception;
                        }
                        throw new InvalidOperationException(integrationProcess.IntegrationExecutionResult.ErrorMessage);
                    }
                    #endregion
                }
                catch (Exception e)
                {
                    #region log results
                    Logger.LogError(e.Message);

                    integrationProcess.Message = e.Message;
                    // NumberRepetitions is not yet incremented here, because the finally block
                    // below does that after this check.
                    if ((integrationProcess.NumberRepetitions + 1) < maxNumberOfRepetitions)
                    {
                        integrationProcess.ExecutionOn = DateTime.UtcNow.AddSeconds((1 << integrationProcess.NumberRepetitions) * repeatIntervalSeconds);
                    }
                    else
                    {
                        Logger.LogError(Messages.IntegrationProcessBackgroundServiceExceedRepetitions);
                        // The outcome is replaced with ExceededRepetitions, and FinishedOn is set
                        // so the item is deleted from the owner's queue.
                        integrationProcess.IntegrationExecutionResult = new IntegrationExecutionResult
                        {
                            Status = IntegrationExecutionStatus.ExceededRepetitions
                        };
                        integrationProcess.Message = Messages.IntegrationProcessBackgroundServiceExceedRepetitions;
                        integrationProcess.FinishedOn = DateTime.UtcNow;
                        if (integrationConsumer != null)
                        {
                            await integrationConsumer.SendIntegrationWorkerExceededRepetetionAsync(integrationProcess, ct);
                        }
                    }
                    #endregion
                }
                finally
                {
                    #region finalize - update repetitions
                    // The finally block runs on success and on failure, so every run, including a
                    // successful one, adds a trace id, increments NumberRepetitions and is
                    // persisted.
                    if (processActivity.Id != null)
                    {
                        integrationProcess.AddTraceId(processActivity.Id.ToString());
                    }
                    stopwatch.Stop();
                    integrationProcess.NumberRepetitions++;
                    integrationProcess.Touched(scope.RuntimeContext.Security.User);
                    // The entity is saved in the target tenant scope resolved for this job.
                    await integrationRepository.UpdateAsync(integrationProcess);
                    #endregion
                }
            }, targetTenantId, targetOrganizationId, targetOrganizationCode, processActivity.TraceId.ToString(), ct);
            #endregion

            #region remove integration process
            // An unfinished item keeps its queue-info entry. This keeps the main loop alive and
            // lets the fetch find its tenant again once the backoff time has passed.
            if (integrationProcess.FinishedOn != null)
            {
                await this.RunAsService(async (scope, ct) =>
                {
                    return await scope.ScopeProvider.GetRequiredService<IIntegrationQueueInfoRepository>().DeleteAsync(integrationProcess.Id);
                }, ownerTenantId, activity.TraceId.ToString(), ct);
            }
            #endregion
            DiagnosticListener.StopActivity(processActivity, null);
        }

        /// <summary>
        /// Returns false when the entity is not found or the task is still running. Otherwise it
        /// returns the result of the update.
        /// </summary>
        private async Task<bool> MarkIntegrationProcessQueueAsDoneAsync(string ownerTenantId, string targetTenantId, string integrationProcessQueueId, Task task, Activity activity, CancellationToken ct)
        {
            return await this.RunAsService(async (scope, ct) =>
            {
                var repository = scope.ScopeProvider.GetRequiredService<IIntegrationProcessQueueRepository>();
                var integrationEntity = repository.Get(x => x.Id.Equals(integrationProcessQueueId)).FirstOrDefault();
                if (integrationEntity == default)
                    return false;
                if (!task.IsCompleted)
                    return false;

                // Stores the task status in upper case, for example RanToCompletion becomes
                // "RANTOCOMPLETION" and Faulted becomes "FAULTED".
                integrationEntity.State = task.Status.ToString().ToUpper();

                return await repository.UpdateAsync(integrationEntity, ct);
            }, targetTenantId, activity.TraceId.ToString(), ct);
        }
    }
}
