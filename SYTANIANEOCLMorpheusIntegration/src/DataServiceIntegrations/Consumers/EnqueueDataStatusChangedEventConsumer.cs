/*
 * Reacts to edge status changes of queued items, but only for the data source configured in the
 * tenant cache. For a matching message whose status is Finished, Received or Taken, the connector
 * is asked for the queue item's status. Events for other data sources, and any other status, end
 * the consume without further work.
 */
using ALTEVO.Core.Identity;
using ALTEVO.DataService.Contracts;
using ALTEVO.DataService.Edge.Contracts;
using ALTEVO.DataService.Edge.Contracts.Events;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Connectors;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Providers;
using MassTransit;
using Microsoft.Extensions.Logging;
using System;
using System.Threading.Tasks;

namespace SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Consumers
{
    public class EnqueueDataStatusChangedEventConsumer(
        ILogger<EnqueueDataStatusChangedEventConsumer> logger,
        IRuntimeContext runtimeContext,
        IDataServiceIntegrationConnector dsConnector,
        IDataServiceConfigurationTenantCache cache) :
        IConsumer<EnqueueDataStatusChanged>
    {
        /// <summary>
        /// These fields keep the primary-constructor parameters so Consume can reach the injected
        /// services.
        /// </summary>
        private readonly ILogger _logger = logger;
        private readonly IRuntimeContext _runtimeContext = runtimeContext;
        private readonly IDataServiceConfigurationTenantCache _cache = cache;
        private readonly IDataServiceIntegrationConnector _dsConnector = dsConnector;
        public async Task Consume(ConsumeContext<EnqueueDataStatusChanged> context)
        {
            if (_runtimeContext.Security.HasTenantContext)
            {
                var _ = _runtimeContext.Security.TenantId;
            }
            if (_runtimeContext.Security.HasUserContext)
            {
                var _ = _runtimeContext.Security.UserId;
            }
            (DataAgentDefinition dataAgentConfiguration, DataSourceDefinition dataSourceConfiguration) = await _cache.GetConfigurationAsync();
            // Ordinal string comparison against the configured data source id's ToString form. Any
            // textual mismatch, including casing, makes the message count as another data source's
            // and skips it.
            if (context.Message.DataSourceId != dataSourceConfiguration.Id.ToString())
            {
                // NOTA: Si había pendientes no enviados otro integrador no deberia bloquearse
                return;
            }

            _logger.LogDebug($"Enqueue data status changed: {nameof(EnqueueDataStatusChanged.Status)}:{context.Message.Status}, {nameof(EnqueueDataStatusChanged.QueueItemId)}:{context.Message.QueueItemId}, {nameof(EnqueueDataStatusChanged.OperationId)}:{context.Message.OperationId}");
            // Example: a Finished status calls GetStatusAsync with the message's QueueItemId. Any
            // status outside the three listed falls to default and does nothing.
            switch (context.Message.Status)
            {
                case EdgeEnqueueDataStatus.Finished:
                case EdgeEnqueueDataStatus.Received:
                case EdgeEnqueueDataStatus.Taken:
                    await _dsConnector.GetStatusAsync(context.Message.QueueItemId, context.CancellationToken);
                    break;
                default:
                    break;
            }
        }
    }
}
