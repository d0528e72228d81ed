/*
 * Checks that a throwing consumer on a bus built by AddMessaging produces exception telemetry on
 * the registered TelemetryClient. The client writes into a CapturingChannel, so the test reads
 * telemetry from memory.
 */
using ALTEVO.Core.Messaging.Extensions;
using MassTransit;
using Microsoft.ApplicationInsights;
using Microsoft.ApplicationInsights.Channel;
using Microsoft.ApplicationInsights.DataContracts;
using Microsoft.ApplicationInsights.Extensibility;
using Microsoft.Extensions.DependencyInjection;
using Xunit;

namespace ALTEVO.Core.Messaging.Tests;

public record Boom(string Reason);

public class BoomConsumer : IConsumer<Boom>
{
    public Task Consume(ConsumeContext<Boom> context) => throw new InvalidOperationException(context.Message.Reason);
}

public class ObserverTests
{
    [Fact]
    public async Task A_consume_fault_is_sent_to_application_insights()
    {
        var channel = new CapturingChannel();
        await using var host = new ServiceCollection()
            .AddLogging()
            .AddSingleton(new TelemetryClient(new TelemetryConfiguration { TelemetryChannel = channel, ConnectionString = "InstrumentationKey=00000000-0000-0000-0000-000000000000" }))
            .AddMessaging(x =>
            {
                x.AddConsumer<BoomConsumer>();
                // Retry is off, so the consumer runs once and a single exception item is expected.
                x.UsingInMemory((context, cfg) => { cfg.UseMessageRetry(r => r.None()); cfg.ConfigureEndpoints(context); });
            })
            .BuildServiceProvider();
        var bus = host.GetRequiredService<IBusControl>();
        await bus.StartAsync();
        try
        {
            await bus.Publish(new Boom("no stock"));
            // Polls every 50 ms, up to 100 times (about five seconds), until something is
            // captured.
            for (var i = 0; i < 100 && channel.Items.IsEmpty; i++) await Task.Delay(50);
            // Exactly one item must arrive, and it must be ExceptionTelemetry carrying the
            // consumer's message.
            var exception = Assert.IsType<ExceptionTelemetry>(Assert.Single(channel.Items));
            Assert.Equal("no stock", exception.Exception.Message);
        }
        finally { await bus.StopAsync(); }
    }
}
