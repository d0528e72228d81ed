// Stand-in for Serilog.Enrichers.Span (package not served): Enrich.WithSpan() adds the current
// Activity's TraceId, SpanId and ParentId to each log event, as the original does.
using System.Diagnostics;
using Serilog.Configuration;
using Serilog.Core;
using Serilog.Events;

namespace Serilog
{
    public static class LoggerEnrichmentConfigurationExtensions
    {
        public static LoggerConfiguration WithSpan(this LoggerEnrichmentConfiguration enrichmentConfiguration)
            => enrichmentConfiguration.With<ActivityEnricher>();
    }

    public class ActivityEnricher : ILogEventEnricher
    {
        public void Enrich(LogEvent logEvent, ILogEventPropertyFactory propertyFactory)
        {
            var activity = Activity.Current;
            if (activity == null) return;
            logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty("SpanId", activity.GetSpanId()));
            logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty("TraceId", activity.GetTraceId()));
            logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty("ParentId", activity.GetParentId()));
        }
    }

    internal static class ActivityIds
    {
        public static string GetSpanId(this Activity a) => a.IdFormat == ActivityIdFormat.W3C ? a.SpanId.ToHexString() : a.Id;
        public static string GetTraceId(this Activity a) => a.IdFormat == ActivityIdFormat.W3C ? a.TraceId.ToHexString() : a.RootId;
        public static string GetParentId(this Activity a) => a.IdFormat == ActivityIdFormat.W3C ? a.ParentSpanId.ToHexString() : a.ParentId;
    }
}
