/*
 * Consumes a record-deleted bus message with the same flow as the created and updated consumers.
 * Validation is awaited, then configuration is resolved, and the message is dropped without a
 * trace when resolution does not pass. Otherwise the event goes to the data synchronization
 * service. A success or error operating log item is then always attempted in the finally block,
 * and only exceptions judged temporary escape to the bus.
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
    public class DataIntegrationDataRecordDeletedEventConsumer :
        BaseDataIntegrationDataRecordEventsConsumer,
        IConsumer<DataRecordDeletedEvent>
    {
        public DataIntegrationDataRecordDeletedEventConsumer(
            ILogger<DataIntegrationDataRecordDeletedEventConsumer> logger,
            IRuntimeContext runtimeContext,
            IServiceProvider serviceProvider,
            IDataSynchronizationService dataSynchronizationService,
            ICustomDataServiceClient dsClient,
            IDataServiceConfigurationTenantCache cache) :
            base(logger, runtimeContext, serviceProvider, dataSynchronizationService, dsClient, cache)
        {
        }

        public async Task Consume(ConsumeContext<DataRecordDeletedEvent> context)
        {
            await Validate();
            await HandleAsync(context.Message, context.CancellationToken);
        }

        protected async Task HandleAsync(DataRecordDeletedEvent recordDeleted, CancellationToken ct = default)
        {

            // This check sits outside the try block, as does configuration resolution. Failures
            // from either reach the bus directly and produce no operating log item.
            if (recordDeleted == null)
            {
                throw new ArgumentNullException(nameof(recordDeleted));
            }

            (bool pass, DataAgentDefinition dataAgentDefinition, DataSourceDefinition dataSourceDefinition) =
                await ResolveConfigurationAsync(recordDeleted, ct);
            // A false flag ends handling with nothing synchronized and nothing logged. The two
            // definitions are used only past this point.
            if (!pass)
            {
                return;
            }
            InjectOperationIdIfNecessary(recordDeleted);

            OperatingLogModelCreate? operatingLogItem = null;
            try
            {
                // The returned entity ids feed the success log item. Any exception thrown here, or
                // while building that item, lands in the catch below.
                var (isSync, entityIds) = await DataSynchronizationService.SynchronizeDataByEventAsync(recordDeleted, ct);
                operatingLogItem = this.CreateSuccessInfoForOperatingLog(entityIds, dataAgentDefinition, dataSourceDefinition, recordDeleted);
            }
            catch (Exception ex)
            {
                string msg = $"ERROR when consuming record by '{recordDeleted.GetType()}' message in DataAgent";
                Logger.LogError(ex, msg);

                operatingLogItem = this.CreateErrorInfoForOperatingLog(ex, dataAgentDefinition, dataSourceDefinition, recordDeleted);
                // Only temporary failures are rethrown so the bus can retry or fault the message.
                // Every other failure is logged and the message is treated as consumed.
                if (ResolveTemporaryFailure(ex))
                {
                    throw;
                }
            }
            finally
            {
                if (operatingLogItem != null)
                {
                    // This runs on both the success and the rethrow paths, using the same
                    // cancellation token as the rest of the handling.
                    await DsClient.CreateOperatingLogItemAsync(operatingLogItem, ct);
                }
            }
        }
    }
}
