/*
 * Traces each consumed message as an Activity started on the shared MessagingDiagnosticListener,
 * keyed by message id in a concurrent dictionary so the later callback for the same message can
 * stop it. PreConsume builds the activity with transport tags, takes the producer's MT-Activity-Id
 * header as its parent, and copies the correlation id, conversation id and propagated baggage.
 * PostConsume stops the activity. ConsumeFault also reports the exception to Application Insights
 * and marks the activity as an error before stopping it. Messages without an id are not traced.
 */
using System;
using Newtonsoft.Json;
using System.Collections.Concurrent;
using System.Diagnostics;
using System.Linq;
using System.Threading.Tasks;
using Microsoft.ApplicationInsights;
using Microsoft.Extensions.DependencyInjection;
using ALTEVO.Core.Messaging.Diagnostics;
using MassTransit;
using Newtonsoft.Json.Linq;

namespace ALTEVO.Core.Messaging.Observers
{
    public class ConsumeDiagnosticObserver : IConsumeObserver
    {
        private const string ConsumeActivityName = "MassTransit.Transport.Receive";

        /// <summary>
        /// Null when no TelemetryClient is registered, in which case ConsumeFault skips exception
        /// tracking.
        /// </summary>
        readonly TelemetryClient telemetryClient;

        /// <summary>
        /// An entry lives from PreConsume until PostConsume or ConsumeFault removes it.
        /// </summary>
        readonly ConcurrentDictionary<Guid, Activity> activities = new();

        public ConsumeDiagnosticObserver(IServiceProvider serviceProvider)
        {
            telemetryClient = serviceProvider.GetService<TelemetryClient>();
        }

        public Task PreConsume<T>(ConsumeContext<T> context)
            where T : class
        {
            // Without an id there is no key to find the activity again, so none is started.
            if (!context.MessageId.HasValue) return Task.CompletedTask;

            var activity = new Activity(ConsumeActivityName);

            activity.AddTag("span.kind", "consumer");
            activity.AddTag("peer.service", "Receive");

            activity.AddTag("source-host-machine", context.Host.MachineName);
            activity.AddTag("message-types", string.Join(",", context.SupportedMessageTypes));
            // Links this span to the span whose id the publish observer wrote, so producer and
            // consumer share one trace.
            if (context.Headers.TryGetHeader("MT-Activity-Id", out var value)
                && value is string mtActivityId
                && !string.IsNullOrWhiteSpace(mtActivityId))
                activity.SetParentId(mtActivityId);

            if (context.SourceAddress != null)
                activity.AddTag("source-address", context.SourceAddress.ToString());

            if (context.MessageId.HasValue)
                activity.AddTag("message-id", context.MessageId.Value.ToString("D"));

            if (context.InitiatorId.HasValue)
                activity.AddTag("initiator-id", context.InitiatorId.Value.ToString("D"));

            if (context.DestinationAddress != null)
            {
                activity.AddTag("peer.host", context.DestinationAddress.Host);
                activity.AddTag("peer.address", context.DestinationAddress.AbsolutePath);

                activity.AddTag("input-address", context.DestinationAddress.ToString());
                activity.AddTag("destination-address", context.DestinationAddress.ToString());
            }

            if (context.CorrelationId.HasValue)
            {
                activity.AddTag("correlation-id", context.CorrelationId.Value.ToString("D"));
                // Baggage, unlike tags, is visible to child activities, so work started while
                // consuming can read these ids.
                activity.AddBaggage("correlation-id", context.CorrelationId.Value.ToString("D"));
            }

            if (context.ConversationId.HasValue)
            {
                activity.AddTag("conversation-id", context.ConversationId.Value.ToString("D"));
                activity.AddBaggage("conversation-id", context.ConversationId.Value.ToString("D"));
            }

            // Reads the baggage list written by the publish observer; empty or whitespace values
            // are dropped.
            if (context.Headers.TryGetHeader("MT-Activity-Correlation-Context", out var contextHeader))
            {
                foreach (var item in GetValues(contextHeader))
                {
                    if (!string.IsNullOrWhiteSpace(item.Value))
                        activity.AddBaggage(item.Key, item.Value);
                }
            }

            var currentActivity = MessagingDiagnosticListener.Default.Value.StartActivity(activity, context);

            // TryAdd leaves any existing entry for the same message id in place.
            activities.TryAdd(context.MessageId.Value, currentActivity);

            return Task.CompletedTask;
        }

        public Task PostConsume<T>(ConsumeContext<T> context)
            where T : class
        {
            if (context.MessageId.HasValue && activities.TryRemove(context.MessageId.Value, out var activity))
            {
                MessagingDiagnosticListener.Default.Value.StopActivity(activity, null);
            }

            return Task.CompletedTask;

        }

        public Task ConsumeFault<T>(ConsumeContext<T> context, Exception exception)
            where T : class
        {
            if (context.MessageId.HasValue == false)
                return Task.CompletedTask;
            // With no stored activity there is nothing to mark, so the exception is not tracked
            // either.
            if (activities.TryRemove(context.MessageId.Value, out var item) == false)
                return Task.CompletedTask;

            // Set Application Insights Request Status
            telemetryClient?.TrackException(exception);
            // The error status is set before stopping, so it is recorded with the finished
            // activity.
            item.SetStatus(ActivityStatusCode.Error, null);

            MessagingDiagnosticListener.Default.Value.StopActivity(item, null);

            return Task.CompletedTask;
        }

        /// <summary>
        /// Accepts a Newtonsoft JArray, converted to pairs, or an existing sequence of pairs; any
        /// other value, including null, gives an empty sequence.
        /// </summary>
        static System.Collections.Generic.IEnumerable<System.Collections.Generic.KeyValuePair<string, string>> GetValues(object values)
        {
            return (((values as JArray)?.ToObject<System.Collections.Generic.KeyValuePair<string, string>[]>()
                     ?? values as System.Collections.Generic.IEnumerable<System.Collections.Generic.KeyValuePair<string, string>>)
                    ?? Enumerable.Empty<System.Collections.Generic.KeyValuePair<string, string>>());
        }
    }
}
