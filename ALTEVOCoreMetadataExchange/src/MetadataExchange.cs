/*
 * Runs once when the host starts: it publishes one request for each configured metadata entry and
 * then completes, without repeating or waiting for answers. Answers arrive through the accept
 * consumer, which also publishes any later retries. With no configured entries, nothing is
 * published.
 */
using MassTransit;
using Microsoft.Extensions.Hosting;
using Microsoft.Extensions.Logging;
using Microsoft.Extensions.Options;
using ALTEVO.Core.MetadataExchange.Contracts;
using ALTEVO.Core.MetadataExchange.Options;
using System;
using System.Threading;
using System.Threading.Tasks;

namespace ALTEVO.Core.MetadataExchange
{
    public class MetadataExchange : BackgroundService
    {
        protected IBus Bus { get; }
        protected MetadataExchangeOptions MetadataExchangeOptions { get; }
        protected ILogger<MetadataExchange> Logger { get; }

        public MetadataExchange(
            IBus bus,
            IOptions<MetadataExchangeOptions> metadataExchangeOptions,
            ILogger<MetadataExchange> logger)
        {
            Bus = bus;
            MetadataExchangeOptions = metadataExchangeOptions.Value;
            Logger = logger;
        }

        protected override async Task ExecuteAsync(CancellationToken ct)
        {
            await PublishMetadataRequestReleasedAsync(ct);
        }

        public async Task PublishMetadataRequestReleasedAsync(CancellationToken ct)
        {
            foreach (var request in MetadataExchangeOptions.RequestMetadata)
            {
                // Every first request starts at Retry 1 with a new id; the accept consumer counts
                // its retries up from this value.
                var metadataRequest = new MetadataRequest
                {
                    MetadataCode = request.Code,
                    TargetService = request.TargetService,
                    SourceService = request.SourceService,
                    Retry = 1,
                    MetadataRequestId = Guid.NewGuid().ToString(),
                };
                // Each publish is awaited in turn, so a failing publish or a cancellation stops
                // the remaining entries from being sent.
                await Bus.Publish(metadataRequest, context =>
                {
                }, ct);
                Logger.LogInformation($"Published {nameof(MetadataRequest)} '{metadataRequest.MetadataCode}' for {metadataRequest.TargetService}. " +
                    $"Retry: {metadataRequest.Retry}, MetadataAcceptId: {metadataRequest.MetadataRequestId}.");
            }
        }
    }
}
