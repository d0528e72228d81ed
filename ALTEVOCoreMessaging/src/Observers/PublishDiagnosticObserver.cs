/*
 * Traces each published message as a producer Activity on the shared MessagingDiagnosticListener
 * and passes its context to consumers through headers. PrePublish starts the activity and writes
 * its id to MT-Activity-Id. It writes any baggage beyond the correlation and conversation ids to
 * MT-Activity-Correlation-Context, then stores the activity by message id. PostPublish or
 * PublishFault removes and stops it, and ConsumeDiagnosticObserver reads both headers on the
 * receiving side.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.Threading.Tasks;
using ALTEVO.Core.Messaging.Diagnostics;
using MassTransit;

namespace ALTEVO.Core.Messaging.Observers
{
    public class PublishDiagnosticObserver : IPublishObserver
    {
        private const string SendActivityName = "MassTransit.Transport.Send";
        /// <summary>
        /// Keyed by message id; an entry lives from PrePublish until PostPublish or PublishFault
        /// removes it.
        /// </summary>
        readonly ConcurrentDictionary<Guid, Activity> activities = new ();

        public Task PrePublish<T>(PublishContext<T> context)
            where T : class
        {
            // Without an id the activity could not be found again, so no headers are written and
            // nothing is traced.
            if (context.MessageId.HasValue == false) return Task.CompletedTask;

            var activity = new Activity(SendActivityName);

            activity.AddTag("span.kind", "producer");
            activity.AddTag("peer.service", "Send");

            // An MT-Activity-Id already on the message becomes the parent, and it is then
            // overwritten below with this activity's own id.
            if (context.Headers.TryGetHeader("MT-Activity-Id", out var value)
                    && value is string mtActivityId
                    && !string.IsNullOrWhiteSpace(mtActivityId))
                    activity.SetParentId(mtActivityId);

            if (context.CorrelationId.HasValue)
                activity.AddBaggage("correlation-id", context.CorrelationId.Value.ToString("D"));

            if (context.ConversationId.HasValue)
                activity.AddBaggage("conversation-id", context.ConversationId.Value.ToString("D"));

            if (context.MessageId.HasValue)
                activity.AddTag("message-id", context.MessageId.Value.ToString("D"));
            if (context.ConversationId.HasValue)
                activity.AddTag("conversation-id", context.ConversationId.Value.ToString("D"));
            if (context.CorrelationId.HasValue)
                activity.AddTag("correlation-id", context.CorrelationId.Value.ToString("D"));
            if (context.InitiatorId.HasValue)
                activity.AddTag("initiator-id", context.InitiatorId.Value.ToString("D"));
            if (context.SourceAddress != null)
                activity.AddTag("source-address", context.SourceAddress.ToString());
            if (context.DestinationAddress != null)
                activity.AddTag("destination-address", context.DestinationAddress.ToString());
            if (context.DestinationAddress != null)
            {
                activity.AddTag("peer.host", context.DestinationAddress.Host);
                activity.AddTag("peer.address", context.DestinationAddress.AbsolutePath);
            }

            var currentActivity = MessagingDiagnosticListener.Default.Value.StartActivity(activity, context);

            // Left null so the context header is written only when there is extra baggage to
            // carry.
            List<KeyValuePair<string,string>> propagatedContext = null;
            foreach (var item in currentActivity.Baggage)
            {
                // The correlation and conversation ids are skipped because the consume observer
                // rebuilds that baggage from the message's own ids.
                if (item.Key.Equals("conversation-id") || item.Key.Equals("correlation-id")) continue;

                propagatedContext ??= new List<KeyValuePair<string, string>>();
                propagatedContext.Add(item);
            }

            // The final argument allows an existing header of that name to be replaced.
            if (propagatedContext != null)
                context.Headers.Set("MT-Activity-Correlation-Context", propagatedContext, true);

            // Consumers pass this id to SetParentId, which joins their span to this one.
            context.Headers.Set("MT-Activity-Id", currentActivity.Id);

            // TryAdd leaves any existing entry for the same message id in place.
            activities.TryAdd(context.MessageId.Value, currentActivity);

            return Task.CompletedTask;
        }

        public Task PostPublish<T>(PublishContext<T> context)
            where T : class
        {
            if (context.MessageId.HasValue && activities.TryRemove(context.MessageId.Value, out var activity))
            {
                MessagingDiagnosticListener.Default.Value.StopActivity(activity, null);
            }

            return Task.CompletedTask;
        }

        public Task PublishFault<T>(PublishContext<T> context, Exception exception)
            where T : class
        {
            // Unlike ConsumeFault, a publish fault only stops the activity; no error status is set
            // and no exception is tracked.
            if (context.MessageId.HasValue && activities.TryRemove(context.MessageId.Value, out var activity))
            {
                MessagingDiagnosticListener.Default.Value.StopActivity(activity, null);
            }

            return Task.CompletedTask;
        }
    }
}
