/*
 * Tests the telemetry client layer: the Telemetry facade over a TelemetryClient, the trace
 * listener, the host logger that writes JSON log files, and the logging-builder path to
 * Application Insights. Most tests set a CapturingChannel on the TelemetryConfiguration, so items
 * are kept in memory and read back by their Application Insights data-contract type.
 */
using System.Diagnostics;
using ALTEVO.Core.Telemetry.Client;
using ALTEVO.Core.Telemetry.Client.DataContracts;
using ALTEVO.Core.Telemetry.Client.Logger;
using ALTEVO.Core.Telemetry.Client.TraceListener;
using Microsoft.ApplicationInsights;
using Microsoft.ApplicationInsights.Channel;
using Microsoft.ApplicationInsights.Extensibility;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Hosting;
using Microsoft.Extensions.Logging;
using Xunit;
using AI = Microsoft.ApplicationInsights.DataContracts;

public class TelemetryTests
{
    /// <summary>
    /// A new configuration and channel per call keeps captured items from mixing between tests.
    /// </summary>
    private static TelemetryConfiguration Configuration(CapturingChannel channel)
        => new() { TelemetryChannel = channel, ConnectionString = "InstrumentationKey=00000000-0000-0000-0000-000000000000" };

    [Fact]
    public void The_facade_sends_events_metrics_traces_exceptions_and_operations()
    {
        var channel = new CapturingChannel();
        var telemetry = new Telemetry(new TelemetryClient(Configuration(channel)));
        // The facade takes its own data-contract types and severity enum. The assertions read the
        // Application Insights types they are turned into.
        telemetry.TrackEvent(new EventTelemetry { EventName = "order-placed" });
        telemetry.TrackMetric(new MetricTelemetry { Name = "queue", Sum = 3 });
        telemetry.TrackTrace("slow", ALTEVO.Core.Telemetry.Client.DataContracts.SeverityLevel.Warning);
        telemetry.TrackException(new InvalidOperationException("x"));
        // Starting and stopping an operation must send exactly one request item named after the
        // operation.
        telemetry.StopOperation(telemetry.StartOperation<AI.RequestTelemetry>("GET /orders"));
        telemetry.Flush();

        var items = channel.Items.ToList();
        Assert.Equal("order-placed", items.OfType<AI.EventTelemetry>().Single().Name);
        Assert.Equal(3, items.OfType<AI.MetricTelemetry>().Single().Sum);
        Assert.Equal(AI.SeverityLevel.Warning, items.OfType<AI.TraceTelemetry>().Single().SeverityLevel);
        Assert.Single(items.OfType<AI.ExceptionTelemetry>());
        Assert.Equal("GET /orders", items.OfType<AI.RequestTelemetry>().Single().Name);
    }

    [Fact]
    public void Trace_messages_reach_application_insights_through_one_listener()
    {
        var channel = new CapturingChannel();
        var services = new ServiceCollection().Configure<TelemetryConfiguration>(c => { c.TelemetryChannel = channel; c.ConnectionString = "InstrumentationKey=00000000-0000-0000-0000-000000000000"; }).BuildServiceProvider();
        // Called twice on purpose: only one trace item per message may arrive, so the second call
        // must not add another listener.
        TelemetryTraceListener.InitializeTelemetryTrace(services);
        TelemetryTraceListener.InitializeTelemetryTrace(services);
        Trace.WriteLine("listener check");
        Assert.Single(channel.Items.OfType<AI.TraceTelemetry>(), t => t.Message == "listener check");
    }

    [Fact]
    public async Task The_host_logger_writes_ecs_json_files_at_the_configured_levels()
    {
        // A unique temporary directory per run, deleted once the files are read.
        var directory = Path.Combine(Path.GetTempPath(), "altevo-log-" + Guid.NewGuid().ToString("N"));
        // Default level is Warning, but category Chatty is at Trace. Quiet's information entry is
        // dropped, while Quiet's warning and Chatty's trace are written.
        var builder = Host.CreateDefaultBuilder().ConfigureAppConfiguration(c => c.AddInMemoryCollection(new Dictionary<string, string>
        {
            ["Telemetry:ServiceName"] = "orders",
            ["Telemetry:LogDirectory"] = directory,
            ["Logging:LogLevel:Default"] = "Warning",
            ["Logging:LogLevel:Chatty"] = "Trace",
        }));
        using (var host = builder.AddTelemetryLogger().Build())
        {
            var loggers = host.Services.GetRequiredService<ILoggerFactory>();
            loggers.CreateLogger("Quiet").LogInformation("quiet info");
            loggers.CreateLogger("Quiet").LogWarning("quiet warning");
            loggers.CreateLogger("Chatty").LogTrace("chatty trace");
            // Stopping the host and then closing Serilog's static logger flushes the files before
            // they are read.
            await host.StopAsync();
        }
        Serilog.Log.CloseAndFlush();
        var text = string.Concat(Directory.GetFiles(directory).Select(File.ReadAllText));
        Directory.Delete(directory, true);
        Assert.Contains("quiet warning", text);
        Assert.Contains("chatty trace", text);
        Assert.DoesNotContain("quiet info", text);
        // Each entry carries the configured service name as a JSON property.
        Assert.Contains("\"altevo_service_name\":\"orders\"", text);
    }

    [Fact]
    public void The_logging_builder_path_sends_logs_to_application_insights()
    {
        var channel = new CapturingChannel();
        var services = new ServiceCollection()
            .Configure<TelemetryConfiguration>(c => { c.TelemetryChannel = channel; c.ConnectionString = "InstrumentationKey=00000000-0000-0000-0000-000000000000"; })
#pragma warning disable CS0618
            .AddLogging(logging => logging.AddTelemetryLogger())
#pragma warning restore CS0618
            .BuildServiceProvider();
        // A Debug entry must reach the channel, so this path must not drop Debug by default.
        services.GetRequiredService<ILoggerFactory>().CreateLogger("Orders").LogDebug("debug reaches the provider");
        Assert.Contains(channel.Items.OfType<AI.TraceTelemetry>(), t => t.Message == "debug reaches the provider");
    }
}
