/*
 * Adds an integration process to its queue together with a companion info record, and undoes a
 * partial insert when an add fails. The queue record is written first, and its Id then keys the
 * info record, which captures the current user, tenant and trace id from the runtime context.
 * Failures are logged and swallowed, so callers get null rather than an exception.
 */
using ALTEVO.Core.Identity;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Repositories;
using Microsoft.Extensions.Logging;

namespace SYTANIA.NEO.CL.Morpheus.Integration.Services;

public class IntegrationProcessService : IIntegrationProcessService
{
  public IntegrationProcessService(
      ILogger<IntegrationProcessService> logger,
      IRuntimeContext runtimeContext,
      IIntegrationProcessQueueRepository integrationProcessQueueRepository,
      IIntegrationQueueInfoRepository integrationQueueInfoRepository)
  {
    Logger = logger;
    RuntimeContext = runtimeContext;
    IntegrationProcessQueueRepository = integrationProcessQueueRepository;
    IntegrationQueueInfoRepository = integrationQueueInfoRepository;
  }
  protected ILogger Logger { get; }
  protected IRuntimeContext RuntimeContext { get; }
  protected IIntegrationProcessQueueRepository IntegrationProcessQueueRepository { get; }
  protected IIntegrationQueueInfoRepository IntegrationQueueInfoRepository { get; }

  public async Task<IntegrationProcessQueue> TryAddIntegrationProcessAsync(IntegrationProcessQueue entity, CancellationToken ct = default)
  {
    IntegrationProcessQueue processResult = null;
    IntegrationQueueInfo infoResult = null;
    try
    {
      processResult = await IntegrationProcessQueueRepository.AddAsync(entity, ct);
      // The tenant comes from the entity's contractor info, falling back to the security context's
      // tenant when that is null; the trace id is null when no trace is present.
      infoResult = await IntegrationQueueInfoRepository.AddAsync(new IntegrationQueueInfo(entity.Id, RuntimeContext.Security.User, entity.ContractorInfo.TenantId ?? RuntimeContext.Security.TenantId, RuntimeContext.Trace?.TraceId), default);

    }
    catch (Exception ex)
    {
      // Deletes whichever record was already created, so no queue entry stays without its info
      // record, then resets processResult so null is returned; the log line records each add's
      // success as "True" or "False".
      if (processResult == null || infoResult == null)
      {
        Logger.LogInformation(string.Format(Resources.Messages.IntegrationProcessAddError, entity.Type, entity.ContractorInfo.TenantId, (processResult != null).ToString(), (infoResult != null).ToString()));
        Logger.LogError(ex, ex.Message);

        if (processResult != null)
        {
          await IntegrationProcessQueueRepository.DeleteAsync(processResult.Id, ct);
        }

        if (infoResult != null)
        {
          await IntegrationQueueInfoRepository.DeleteAsync(infoResult.Id, ct);
        }

        processResult = null;
      }
    }

    return processResult;
  }
}
