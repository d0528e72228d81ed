/*
 * Receives accept messages, keeps only those that match a request this service configured, and
 * passes each one to every registered accept handler in turn. If a handler throws, the consumer
 * waits ten seconds and publishes a fresh request for the same code with the retry number raised
 * by one, so the exchange runs again through the answering service. Once the retry number has
 * reached the limit, the failure is only logged. Handler exceptions are caught rather than
 * rethrown, so they do not reach the bus.
 */
using MassTransit;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using ALTEVO.Core.MetadataExchange.Contracts;
using ALTEVO.Core.MetadataExchange.Options;
using System;
using System.Collections.Generic;
using System.Linq;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.MetadataExchange
{
    /// <summary>
    /// Consumes the <see cref="MetadataAccept"/> message.
    /// Do not change the name of the class.
    /// </summary>
    public class MetadataAcceptConsumer : IConsumer<MetadataAccept>
    {
        /// <summary>
        /// The first request carries Retry 1, so a failure at Retry 1 republishes Retry 2, a
        /// failure at Retry 2 republishes Retry 3, and a failure at Retry 3 only logs: at most
        /// three attempts in all.
        /// </summary>
        private const int MaxRetryCount = 3;
        /// <summary>
        /// Milliseconds waited before republishing, that is ten seconds.
        /// </summary>
        private const int RetryDelay = 10000;

        protected MetadataExchangeOptions MetadataExchangeOptions { get; }
        protected IEnumerable<IMetadataAcceptHandler> MetadataAcceptHandlers { get; }
        protected IBus Bus { get; }
        protected ILogger Logger { get; }

        public MetadataAcceptConsumer(
            IOptions<MetadataExchangeOptions> metadataExchangeOptions,
            IEnumerable<IMetadataAcceptHandler> metadataAcceptHandlers,
            IBus bus,
            ILogger<MetadataAcceptConsumer> logger)
        {
            MetadataExchangeOptions = metadataExchangeOptions.Value ?? throw new ArgumentNullException(nameof(metadataExchangeOptions));
            MetadataAcceptHandlers = metadataAcceptHandlers;
            Bus = bus;
            Logger = logger ?? throw new ArgumentNullException(nameof(logger));
        }

        /// <summary>
        /// Handles the <see cref="MetadataAccept"/> message.
        /// </summary>
        public Task Consume(ConsumeContext<MetadataAccept> context)
        {
            return HandleAsync(context.Message, context.CancellationToken);
        }

        /// <summary>
        /// Handles the <see cref="MetadataAccept"/> message.
        /// </summary>
        public async Task HandleAsync(MetadataAccept metadataAccept, CancellationToken ct = default)
        {
            if (metadataAccept == null) throw new ArgumentNullException(nameof(metadataAccept));
            // Accepts that match no configured request are ignored without a log entry.
            if (!IsRequiredMessage(metadataAccept)) return;

            Logger.LogInformation($"Received {nameof(MetadataAccept)} '{metadataAccept.MetadataCode}' from {metadataAccept.TargetService}. " +
                       $"Retry: {metadataAccept.Retry}, MetadataRequestId: {metadataAccept.MetadataRequestId}.");

            try
            {
                // Handlers run one after another in enumeration order; the first one that throws
                // skips the rest, and a retry runs every handler again, including those that
                // already succeeded.
                foreach (var handler in MetadataAcceptHandlers)
                {
                    await handler.HandleAsync(metadataAccept, ct);
                };
            }
            catch (Exception e)
            {
                if (metadataAccept.Retry < MaxRetryCount)
                {
                    // The delay ends early when the consumer is cancelled.
                    await Task.Delay(RetryDelay, ct);

                    // Each retry gets a new request id, so its accept carries a different id than
                    // the failed one; source, target and code are copied so the retry's accept
                    // still passes the configured-request check.
                    var metadataRequest = new MetadataRequest
                    {
                        MetadataCode = metadataAccept.MetadataCode,
                        TargetService = metadataAccept.TargetService,
                        SourceService = metadataAccept.SourceService,
                        Retry = metadataAccept.Retry + 1,
                        MetadataRequestId = Guid.NewGuid().ToString(),
                    };
                    await Bus.Publish(metadataRequest, context =>
                    {
                    }, ct);

                    Logger.LogInformation($"Published {nameof(MetadataRequest)} '{metadataRequest.MetadataCode}' for {metadataRequest.TargetService}. " +
                        $"Retry: {metadataRequest.Retry}, MetadataRequestId: {metadataRequest.MetadataRequestId}.");
                }
                else
                {
                    // Only the exception message is logged; the exception is not rethrown.
                    Logger.LogError($"Metadata {metadataAccept.TargetService} - {metadataAccept.MetadataCode} couldn't be reached. Retry count {MaxRetryCount}. Exception: {e.Message}");
                }
            }
        }

        /// <summary>
        /// True when some configured request has the same target, source and code; string equality
        /// is ordinal, so values that differ only in case do not match.
        /// </summary>
        private bool IsRequiredMessage(MetadataAccept metadataAccept)
        {
            return MetadataExchangeOptions.RequestMetadata.Any(r => r.TargetService == metadataAccept.TargetService &&
                                                                    r.SourceService == metadataAccept.SourceService &&
                                                                    r.Code == metadataAccept.MetadataCode);
        }
    }
}
