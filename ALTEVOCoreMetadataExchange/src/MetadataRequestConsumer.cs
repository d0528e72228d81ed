/*
 * Answers metadata requests addressed to this service: a request whose target is the configured
 * host service and whose code is on the acceptable list is echoed back as an accept message. The
 * accept copies the code, both service names, the retry number and the request id unchanged, so
 * the requesting side can check it against its own configuration and log the same id. Requests
 * that fail the check are dropped without a log entry.
 */
using MassTransit;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using ALTEVO.Core.MetadataExchange.Contracts;
using ALTEVO.Core.MetadataExchange.Options;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.MetadataExchange
{
    /// <summary>
    /// Consumes the <see cref="MetadataRequest"/> message.
    /// Do not change the name of the class.
    /// </summary>
    public class MetadataRequestConsumer : IConsumer<MetadataRequest>
    {
        protected IBus Bus;
        protected MetadataExchangeOptions MetadataExchangeOptions { get; }
        protected ILogger Logger { get; }


        public MetadataRequestConsumer(
            IBus bus,
            IOptions<MetadataExchangeOptions> metadataExchangeOptions,
            ILogger<MetadataRequestConsumer> logger)
        {
            Bus = bus;
            MetadataExchangeOptions = metadataExchangeOptions.Value ?? throw new ArgumentNullException(nameof(metadataExchangeOptions));
            Logger = logger;
        }

        /// <summary>
        /// Handles the <see cref="MetadataRequest"/> message.
        /// </summary>
        public Task Consume(ConsumeContext<MetadataRequest> context)
        {
            return HandleAsync(context.Message, context.CancellationToken);
        }

        /// <summary>
        /// Handles the <see cref="MetadataRequest"/> message.
        /// </summary>
        public async Task HandleAsync(MetadataRequest metadataRequest, CancellationToken ct = default)
        {
            if (metadataRequest == null) throw new ArgumentNullException(nameof(metadataRequest));
            // Both conditions must hold; an empty acceptable list refuses every request.
            if (!IsAcceptableRequest(metadataRequest)) return;

            Logger.LogInformation($"Received {nameof(MetadataRequest)} '{metadataRequest.MetadataCode}' from {metadataRequest.SourceService}. " +
                $"Retry: {metadataRequest.Retry}, MetadataRequestId: {metadataRequest.MetadataRequestId}.");

            // Source and target keep their roles from the request instead of being swapped,
            // because the requester's check compares both fields with its own configured entries.
            var metadataAccept = new MetadataAccept
            {
                MetadataCode = metadataRequest.MetadataCode,
                TargetService = metadataRequest.TargetService,
                SourceService = metadataRequest.SourceService,
                Retry = metadataRequest.Retry,
                MetadataRequestId = metadataRequest.MetadataRequestId,
            };
            // A publish failure is not caught here and propagates to the caller.
            await Bus.Publish(metadataAccept, context =>
            {
            }, ct);
            Logger.LogInformation($"Published {nameof(MetadataAccept)} '{metadataAccept.MetadataCode}' for {metadataAccept.SourceService}. " +
                   $"Retry: {metadataAccept.Retry}, MetadataRequestId: {metadataAccept.MetadataRequestId}.");
        }

        private bool IsAcceptableRequest(MetadataRequest metadataRequest)
        {
            // Both comparisons are ordinal; if HostService was never set it is null, and then only
            // requests with a null target pass.
            return metadataRequest.TargetService == MetadataExchangeOptions.HostService &&
                   MetadataExchangeOptions.AcceptableRequestMetadata.Contains(metadataRequest.MetadataCode);
        }
    }
}
