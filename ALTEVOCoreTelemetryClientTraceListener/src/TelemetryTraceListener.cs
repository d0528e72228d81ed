/*
 * Copies the channel and instrumentation key from the dependency-injected telemetry options onto
 * the static active configuration, then attaches an Application Insights listener to
 * System.Diagnostics.Trace.
 */
using Microsoft.ApplicationInsights.Extensibility;
using Microsoft.ApplicationInsights.TraceListener;
using Microsoft.Extensions.DependencyInjection;
using System;
using System.Diagnostics;

namespace ALTEVO.Core.Telemetry.Client.TraceListener
{
    public class TelemetryTraceListener 
    {
        public static void InitializeTelemetryTrace(IServiceProvider serviceProvider)
        {
            // Throws if the provider has no registration for these options.
            var telemetryConfiguration = serviceProvider.GetRequiredService<Microsoft.Extensions.Options.IOptions<TelemetryConfiguration>>();

            // Copying onto Active matters because the listener below, built without arguments,
            // reads the active configuration rather than the injected one.
            TelemetryConfiguration.Active.TelemetryChannel = telemetryConfiguration.Value.TelemetryChannel;
            TelemetryConfiguration.Active.InstrumentationKey = telemetryConfiguration.Value.InstrumentationKey;
            ApplicationInsightsTraceListener telemetryTraceListener = new ApplicationInsightsTraceListener();
            // Only one listener is added, however often this is called.
            if (!System.Diagnostics.Trace.Listeners.OfType<ApplicationInsightsTraceListener>().Any())
            System.Diagnostics.Trace.Listeners.Add(telemetryTraceListener);
        }
    }
}
