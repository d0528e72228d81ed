/*
 * Metadata exchange tests run in a single host that is both requester and responder for service
 * "catalog". RunService wires the request and accept consumers onto their endpoints, sets which
 * metadata code is requested and which is offered, starts the host, and returns the accept that
 * RecordingAcceptHandler received, or null once the wait ends. The handler can be told to throw on
 * its first calls, which the last test uses to see a retried accept.
 */
using ALTEVO.Core.MetadataExchange;
using ALTEVO.Core.MetadataExchange.Contracts;
using ALTEVO.Core.MetadataExchange.Extensions;
using ALTEVO.Core.MetadataExchange.Options;
using MassTransit;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Hosting;
using Xunit;

namespace ALTEVO.Core.Messaging.Tests;

public class RecordingAcceptHandler(int failures = 0) : IMetadataAcceptHandler
{
    public readonly TaskCompletionSource<MetadataAccept> Accepted = new();
    /// <summary>
    /// Counted down on each call; with failures set to 1 the first call throws and the second
    /// records the accept.
    /// </summary>
    private int _failures = failures;

    public Task HandleAsync(MetadataAccept metadataAccept, CancellationToken ct = default)
    {
        if (_failures-- > 0) throw new InvalidOperationException("metadata store not ready");
        Accepted.TrySetResult(metadataAccept);
        return Task.CompletedTask;
    }
}

public class MetadataExchangeTests
{
    /// <summary>One service that asks itself for metadata; returns the accept its handler got, or null.</summary>
    private static async Task<MetadataAccept> RunService(string requested, string offered, TimeSpan wait, int failures = 0)
    {
        var handler = new RecordingAcceptHandler(failures);
        var builder = Host.CreateApplicationBuilder();
        builder.Services.AddMassTransit(x =>
        {
            x.AddConsumer<MetadataRequestConsumer>();
            x.AddConsumer<MetadataAcceptConsumer>();
            x.UsingInMemory((context, cfg) =>
            {
                cfg.ReceiveEndpoint("metadata-request", e => e.UseMetadataExchangeRequest(context));
                cfg.ReceiveEndpoint("metadata-accept", e => e.UseMetadataExchangeAccept(context));
            });
        });
        builder.Services.Configure<MetadataExchangeOptions>(o => o.SetHostService("catalog").AddRequestMetadata("catalog", requested).AddAcceptableRequestMetadata(offered));
        builder.Services.AddSingleton<IMetadataAcceptHandler>(handler);
        builder.Services.AddMetadataExchange();
        using var host = builder.Build();
        await host.StartAsync();
        try
        {
            // Whichever task finishes first decides the result: the handler's accept, or null when
            // the delay ends before any accept arrives.
            return await Task.WhenAny(handler.Accepted.Task, Task.Delay(wait)) == handler.Accepted.Task ? handler.Accepted.Task.Result : null;
        }
        finally { await host.StopAsync(); }
    }

    [Fact]
    public async Task A_service_requests_metadata_at_start_and_handles_the_accept()
    {
        var accept = await RunService("units", "units", TimeSpan.FromSeconds(10));
        // Target and source are both "catalog" because the service asks itself, and the first
        // accept carries Retry 1.
        Assert.Equal(("units", "catalog", "catalog", 1), (accept.MetadataCode, accept.TargetService, accept.SourceService, accept.Retry));
    }

    [Fact]
    public async Task A_request_for_a_code_not_offered_gets_no_answer()
    {
        // No accept may arrive within the two-second window.
        Assert.Null(await RunService("prices", "units", TimeSpan.FromSeconds(2)));
    }

    [Fact]
    public async Task A_failed_accept_is_requested_again_with_the_next_retry_number()
    {
        // The longer wait leaves room for the failed accept to be requested again.
        var accept = await RunService("units", "units", TimeSpan.FromSeconds(20), failures: 1);
        Assert.Equal(2, accept.Retry);
    }
}
