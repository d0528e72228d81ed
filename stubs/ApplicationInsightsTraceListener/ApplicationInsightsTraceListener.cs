// Stand-in for Microsoft.ApplicationInsights.TraceListener (package not served): the one class the
// code uses, a TraceListener that sends each written message as trace telemetry through
// TelemetryConfiguration.Active, as the original does.
using System.Diagnostics;
using Microsoft.ApplicationInsights;
using Microsoft.ApplicationInsights.Extensibility;

namespace Microsoft.ApplicationInsights.TraceListener
{
    public class ApplicationInsightsTraceListener : System.Diagnostics.TraceListener
    {
        private readonly TelemetryClient client = new TelemetryClient(TelemetryConfiguration.Active);

        public override void Write(string message) => client.TrackTrace(message);

        public override void WriteLine(string message) => client.TrackTrace(message);
    }
}
