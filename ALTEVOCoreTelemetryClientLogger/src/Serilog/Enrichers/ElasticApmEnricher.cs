using Serilog.Core;
using Serilog.Events;
using System.Diagnostics;

namespace ALTEVO.Core.Telemetry.Client.Logger.Serilog.Enrichers
{
    /// <summary>
    /// A Serilog log event enricher that adds Elastic.Apm <see cref="Activity.TraceId"/> and
    /// <see cref="Activity.SpanId"/> properties to the LogEvent if not already present
    /// to enable correlation of Elastic.Apm telemetry.
    /// </summary>
    public sealed class ElasticApmEnricher : ILogEventEnricher
    {

        /// <summary>
        /// Enriches the specified log event with a TraceId property containing
        /// the value of the current <see cref="Activity.Current" /> Transaction or the Span TraceId and Id
        /// properties containing the value of the
        /// current <see cref="Activity.Current" /> TraceId and Transaction or Span Id if inside a Span.
        /// </summary>
        /// <param name="logEvent">The log event to enrich.</param>
        /// <param name="propertyFactory">Factory for creating new log event properties.</param>
        public void Enrich(LogEvent logEvent, ILogEventPropertyFactory propertyFactory)
        {
            // With no current Activity there is nothing to correlate, so no properties are added.
            if (Activity.Current == null)
                return;

            // Activity.SpanId identifies the current activity within its trace; a property already
            // set by the caller is kept.
            logEvent.AddPropertyIfAbsent(
                propertyFactory.CreateProperty("ElasticApmTransactionId", Activity.Current.SpanId.ToHexString()));
            // TraceId is a struct and is captured as a scalar; the names carry an ElasticApm
            // prefix while the values come from System.Diagnostics.Activity.
            logEvent.AddPropertyIfAbsent(
                propertyFactory.CreateProperty("ElasticApmTraceId", Activity.Current.TraceId));
        }
    }
}
