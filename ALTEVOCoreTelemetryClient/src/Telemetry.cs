using ALTEVO.Core.Telemetry.Client.DataContracts;
using Microsoft.ApplicationInsights;
using System;
using System.Collections.Generic;

namespace ALTEVO.Core.Telemetry.Client
{
    /// <summary>
    /// Provides methods to send telemetry data to Application Insights.
    /// </summary>
    public class Telemetry
    {
        /// <summary>
        /// Every call forwards to this one client, so all telemetry from this wrapper shares its
        /// configuration and send buffer.
        /// </summary>
        private TelemetryClient TelemetryClient { get; }

        /// <summary>
        /// The client is stored as given with no null check; a null here surfaces only later, when
        /// a Track or Flush call dereferences it.
        /// </summary>
        public Telemetry(TelemetryClient telemetryClient)
        {
            TelemetryClient = telemetryClient;
        }

        /// <summary>
        /// Sends an event using Application Insights client.
        /// </summary>
        /// <param name="eventName">The name of the event.</param>
        /// <param name="properties">Additional properties to enrich event data.</param>
        /// <param name="metrics">Additional metrics to enrich event data.</param>
        public void TrackEvent(string eventName, IDictionary<string, string> properties = null, IDictionary<string, double> metrics = null)
        {
            TelemetryClient.TrackEvent(eventName, properties, metrics);
        }

        /// <summary>
        /// Sends an event using Application Insights client.
        /// </summary>
        /// <param name="telemetry">An instance of the Telemetry DataContract helper class.</param>
        public void TrackEvent(EventTelemetry telemetry)
        {
            // Only the event name is carried over by ToAI, so properties and metrics cannot be
            // attached through this overload.
            TelemetryClient.TrackEvent(telemetry.ToAI());
        }

        /// <summary>
        /// Sends a metric using Application Insights client.
        /// </summary>
        /// <param name="name">The name of the metric.</param>
        /// <param name="value">The value of the metric.</param>
        /// <param name="properties">Additional properties to enrich metric data.</param>
        public void TrackMetric(string name, double value, IDictionary<string, string> properties = null)
        {
            TelemetryClient.TrackMetric(name, value, properties);
        }

        /// <summary>
        /// Sends a metric using Application Insights client.
        /// </summary>
        /// <param name="telemetry">An instance of the Telemetry DataContract helper class.</param>
        public void TrackMetric(MetricTelemetry telemetry)
        {
            // The library type has no ToAI shown in these files, so this overload depends on a
            // conversion defined elsewhere.
            TelemetryClient.TrackMetric(telemetry.ToAI());
        }

        /// <summary>
        /// Sends a trace log entry using Application Insights client.
        /// </summary>
        /// <param name="message">The message content.</param>
        public void TrackTrace(string message)
        {
            // With the overload below taking an optional properties argument, a call with only a
            // message binds here, because C# prefers the candidate that needs no default value.
            TelemetryClient.TrackTrace(message);
        }

        /// <summary>
        /// Sends a trace log entry using Application Insights client.
        /// </summary>
        /// <param name="message">The message to log.</param>
        /// <param name="properties">Additional properties to enrich trace log.</param>
        public void TrackTrace(string message, IDictionary<string, string> properties = null)
        {
            TelemetryClient.TrackTrace(message, properties);
        }

        /// <summary>
        /// Sends a trace log entry using Application Insights client.
        /// </summary>
        /// <param name="message">The message content.</param>
        /// <param name="severityLevel">An instance of the SeverityLevel enumerator.</param>
        public void TrackTrace(string message, SeverityLevel severityLevel)
        {
            // Severity is mapped through ToApplicationInsights, which throws
            // ArgumentOutOfRangeException for an enum value outside the five defined levels.
            TelemetryClient.TrackTrace(message, severityLevel.ToApplicationInsights());
        }

        /// <summary>
        /// Sends a trace log entry using Application Insights client.
        /// </summary>
        /// <param name="message">The message to log.</param>
        /// <param name="severityLevel">An instance of the SeverityLevel enumerator.</param>
        /// <param name="properties">Additional properties to enrich trace log.</param>
        public void TrackTrace(string message, SeverityLevel severityLevel, IDictionary<string, string> properties = null)
        {
            // A call passing only message and severity binds to the two-argument overload above,
            // so this one runs only when properties are given explicitly.
            TelemetryClient.TrackTrace(message, severityLevel.ToApplicationInsights(), properties);
        }

        /// <summary>
        /// Sends a trace log entry using Application Insights client.
        /// </summary>
        /// <param name="telemetry">An instance of the Telemetry DataContract helper class.</param>
        public void TrackTrace(TraceTelemetry telemetry)
        {
            // The severity in the contract defaults to Verbose, the first enum member, when the
            // caller never sets it.
            TelemetryClient.TrackTrace(telemetry.ToAI());
        }

        /// <summary>
        /// Sends an exception using Application Insights client.
        /// </summary>
        /// <param name="exception">The System.Exception instance to log.</param>
        /// <param name="properties">Additional properties to enrich exception data.</param>
        /// <param name="metrics">Additional metrics to enrich exception data.</param>
        public void TrackException(System.Exception exception, IDictionary<string, string> properties = null, IDictionary<string, double> metrics = null)
        {
            TelemetryClient.TrackException(exception, properties, metrics);
        }

        /// <summary>
        /// Sends an exception using Application Insights client.
        /// </summary>
        /// <param name="telemetry">An instance of the Telemetry DataContract helper class</param>
        public void TrackException(ExceptionTelemetry telemetry)
        {
            TelemetryClient.TrackException(telemetry.ToAI());
        }

        /// <summary>
        /// Forces the TelemetryClient to push data.
        /// </summary>
        public void Flush()
        {
            // Flush pushes buffered items; call it before the process exits, or queued telemetry
            // can be lost.
            TelemetryClient.Flush();
        }

        /// <summary>
        /// Starts an operation using Application Insights client.
        /// </summary>
        /// <typeparam name="T">The OperationTelemetry type.</typeparam>
        /// <param name="operationName">A name for this operation.</param>
        /// <returns>The IOperationHolder for the started operation.</returns>
        public Microsoft.ApplicationInsights.Extensibility.IOperationHolder<T> StartOperation<T>(string operationName) where T : Microsoft.ApplicationInsights.Extensibility.Implementation.OperationTelemetry, new()
        {
            // The returned holder must be passed to StopOperation or disposed, otherwise the
            // operation is never completed and sent.
            return TelemetryClient.StartOperation<T>(operationName);
        }

        /// <summary>
        /// Stops an operation using Application Insights client.
        /// </summary>
        /// <typeparam name="T">The OperationTelemetry type.</typeparam>
        /// <param name="operation">The IOperationHolder for the operation.</param>
        public void StopOperation<T>(Microsoft.ApplicationInsights.Extensibility.IOperationHolder<T> operation) where T : Microsoft.ApplicationInsights.Extensibility.Implementation.OperationTelemetry, new()
        {
            TelemetryClient.StopOperation<T>(operation);
        }
    }
}
