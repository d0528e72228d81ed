/*
 * Consumes a record-updated bus message for the tenant's configured data agent and data source.
 * The message is validated and its configuration resolved, then it is passed to the data
 * synchronization service. A success or error operating log item is written in a finally block.
 * Non-temporary failures are swallowed after logging, so redelivery happens only for exceptions
 * the base class classifies as temporary.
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
    public class DataIntegrationDataRecordUpdatedEventConsumer :
        BaseDataIntegrationDataRecordEventsConsumer,
        IConsumer<DataRecordUpdatedEvent>
    {
        public DataIntegrationDataRecordUpdatedEventConsumer(
            ILogger<DataIntegrationDataRecordUpdatedEventConsumer> logger,
            IRuntimeContext runtimeContext,
            IServiceProvider serviceProvider,
            IDataSynchronizationService dataSynchronizationService,
            ICustomDataServiceClient dsClient,
            IDataServiceConfigurationTenantCache cache) :
            base(logger, runtimeContext, serviceProvider, dataSynchronizationService, dsClient, cache)
        {
        }

        /// <summary>
        /// Validation precedes HandleAsync, so a throw from Validate reaches MassTransit without
        /// any operating log item.
        /// </summary>
        public async Task Consume(ConsumeContext<DataRecordUpdatedEvent> context)
        {
            await Validate();
            await HandleAsync(context.Message, context.CancellationToken);
        }

        protected async Task HandleAsync(DataRecordUpdatedEvent recordUpdated, CancellationToken ct = default)
        {

            if (recordUpdated == null)
            {
                throw new ArgumentNullException(nameof(recordUpdated));
            }

            (bool pass, DataAgentDefinition dataAgentDefinition, DataSourceDefinition dataSourceDefinition) =
                await ResolveConfigurationAsync(recordUpdated, ct);
            // When configuration does not pass, the update is skipped silently. No operation id is
            // injected and no log item is created.
            if (!pass)
            {
                return;
            }
            // This is applied before synchronization, so the sync service and the log item both
            // receive the message after this call.
            InjectOperationIdIfNecessary(recordUpdated);

            OperatingLogModelCreate? operatingLogItem = null;
            try
            {
                var (isSync, entityIds) = await DataSynchronizationService.SynchronizeDataByEventAsync(recordUpdated, ct);
                operatingLogItem = this.CreateSuccessInfoForOperatingLog(entityIds, dataAgentDefinition, dataSourceDefinition, recordUpdated);
            }
            catch (Exception ex)
            {
                string msg = $"ERROR when consuming record by '{recordUpdated.GetType()}' message in DataAgent";
                Logger.LogError(ex, msg);

                operatingLogItem = this.CreateErrorInfoForOperatingLog(ex, dataAgentDefinition, dataSourceDefinition, recordUpdated);
                // Example: a temporary failure writes the error item in finally and then rethrows.
                // A permanent one writes the same item and returns normally.
                if (ResolveTemporaryFailure(ex))
                {
                    throw;
                }
            }
            finally
            {
                // This stays null only when CreateErrorInfoForOperatingLog throws. The original
                // exception then propagates and nothing is written.
                if (operatingLogItem != null)
                {
                    await DsClient.CreateOperatingLogItemAsync(operatingLogItem, ct);
                }
            }
        }
    }
}
