/*
 * Consumes a record-created bus message and synchronizes it. The steps are: await validation,
 * resolve the tenant's data agent and data source definitions, and skip the message silently if
 * that resolution does not pass. Otherwise the event goes to the synchronization service. Each
 * outcome that gets past configuration writes one operating log item through the data service
 * client, built from the returned entity ids or from the caught exception.
 */
using System;
using System.Threading;
using System.Threading.Tasks;
using ALTEVO.DataService.Contracts;
using MassTransit;
using Microsoft.Extensions.Logging;
using ALTEVO.Core.Identity;
using ALTEVO.DataService.Events;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Services;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Consumers
{
    public class DataIntegrationDataRecordCreatedEventConsumer :
        BaseDataIntegrationDataRecordEventsConsumer,
        IConsumer<DataRecordCreatedEvent>
    {
        public DataIntegrationDataRecordCreatedEventConsumer(
            ILogger<DataIntegrationDataRecordCreatedEventConsumer> logger,
            IRuntimeContext runtimeContext,
            IServiceProvider serviceProvider,
            IDataSynchronizationService dataSynchronizationService,
            ICustomDataServiceClient dsClient,
            IDataServiceConfigurationTenantCache cache) :
            base(logger, runtimeContext, serviceProvider, dataSynchronizationService, dsClient, cache)
        {
        }

        /// <summary>
        /// MassTransit calls this. Validate is awaited first, so a throw there stops handling
        /// before any configuration lookup, and the context's cancellation token flows into every
        /// later await.
        /// </summary>
        public async Task Consume(ConsumeContext<DataRecordCreatedEvent> context)
        {
            await Validate();
            await HandleAsync(context.Message, context.CancellationToken);
        }

        protected async Task HandleAsync(DataRecordCreatedEvent recordCreated, CancellationToken ct = default)
        {

            if (recordCreated == null)
            {
                throw new ArgumentNullException(nameof(recordCreated));
            }

            (bool pass, DataAgentDefinition dataAgentDefinition, DataSourceDefinition dataSourceDefinition) =
                await ResolveConfigurationAsync(recordCreated, ct);
            if (!pass)
            {
                return;
            }
            // This runs on the message before synchronization, so both the sync call and the log
            // item built from recordCreated get the message as this call leaves it.
            InjectOperationIdIfNecessary(recordCreated);

            OperatingLogModelCreate? operatingLogItem = null;
            try
            {
                var (isSync, entityIds) = await DataSynchronizationService.SynchronizeDataByEventAsync(recordCreated, ct);
                operatingLogItem = this.CreateSuccessInfoForOperatingLog(entityIds, dataAgentDefinition, dataSourceDefinition, recordCreated);
            }
            catch (Exception ex)
            {
                string msg = $"ERROR when consuming record by '{recordCreated.GetType()}' message in DataAgent";
                Logger.LogError(ex, msg);

                operatingLogItem = this.CreateErrorInfoForOperatingLog(ex, dataAgentDefinition, dataSourceDefinition, recordCreated);
                // A rethrow faults the consume, so the bus can redeliver or fault the message.
                // When this returns false, the exception is swallowed and only the error log item
                // records it.
                if (ResolveTemporaryFailure(ex))
                {
                    throw;
                }
            }
            finally
            {
                // This is null only if building the error item itself threw. A throw while
                // building the success item is caught above and becomes an error item.
                if (operatingLogItem != null)
                {
                    await DsClient.CreateOperatingLogItemAsync(operatingLogItem, ct);
                }
            }
        }
    }
}
