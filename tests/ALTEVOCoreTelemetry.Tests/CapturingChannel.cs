using System.Collections.Concurrent;
using Microsoft.ApplicationInsights.Channel;

/// <summary>Keeps what the telemetry client sends (the telemetry and messaging tests share it).</summary>
public class CapturingChannel : ITelemetryChannel
{
    public readonly ConcurrentQueue<ITelemetry> Items = new();
    public bool? DeveloperMode { get; set; }
    public string EndpointAddress { get; set; }
    public void Send(ITelemetry item) => Items.Enqueue(item);
    public void Flush() { }
    public void Dispose() { }
}
