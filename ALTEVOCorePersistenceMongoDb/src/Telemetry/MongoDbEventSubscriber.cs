/*
 * Turns MongoDB driver command events into client Activity spans. When a command starts, it builds
 * an Activity with database, collection, operation and peer tags, starts it through the shared
 * diagnostic listener, and stores it by request id. The matching succeeded or failed event removes
 * that Activity, sets its status and stops it. The driver obtains handlers through
 * TryGetEventHandler, which combines the three handlers registered in the constructor. activityMap
 * is the state shared between start and finish events, and it is a ConcurrentDictionary so those
 * events may reach it from different threads.
 */
using System;
using System.Collections.Concurrent;
using System.Collections.Generic;
using System.Diagnostics;
using System.Linq;
using System.Net;
using MongoDB.Driver.Core.Events;

namespace ALTEVO.Core.Persistence.MongoDb.Telemetry
{
    internal class MongoDbEventSubscriber : IEventSubscriber
    {
        const string ActivityName = "MongoDB.Command";
        const string TenantId = "altevo_tenant_id";
        const string UserId = "altevo_user_id";

        /// <summary>
        /// One single-event subscriber per event type, filled only in the constructor.
        /// </summary>
        readonly List<IEventSubscriber> subscribers;
        readonly bool enableMongoCommandTextInstrumentation;
        /// <summary>
        /// Open activities keyed by the driver's request id; an entry lives from command start
        /// until its success or failure event.
        /// </summary>
        readonly ConcurrentDictionary<int, Activity> activityMap = new ConcurrentDictionary<int, Activity>();
        /// <summary>
        /// Commands skipped entirely: no activity is created for them, and their finish events find
        /// nothing in the map. Matching ignores case.
        /// </summary>
        readonly HashSet<string> filteredCommands = new HashSet<string>(StringComparer.OrdinalIgnoreCase)
        {
            "buildInfo", "getLastError", "isMaster", "ping", "saslStart", "saslContinue"
        };

        /// <summary>
        /// Passing false keeps the full command text out of the db.statement tag.
        /// </summary>
        internal MongoDbEventSubscriber(bool enableMongoCommandTextInstrumentation = true)
        {
            this.subscribers = new List<IEventSubscriber>();

            this.enableMongoCommandTextInstrumentation = enableMongoCommandTextInstrumentation;

            Subscribe<CommandStartedEvent>(OnCommandStarted);
            Subscribe<CommandSucceededEvent>(OnCommandSucceeded);
            Subscribe<CommandFailedEvent>(OnCommandFailed);
        }

        void Subscribe<TEvent>(Action<TEvent> handler) => Subscribe(new SingleEventSubscriber<TEvent>(handler));

        void Subscribe(IEventSubscriber subscriber)
        {
            this.subscribers.Add(subscriber);
        }

        public bool TryGetEventHandler<TEvent>(out Action<TEvent> handler)
        {
            handler = null;
            foreach (var subscriber in this.subscribers)
            {
                if (!subscriber.TryGetEventHandler<TEvent>(out var additionalHandler))
                {
                    continue;
                }

                // Handlers from several subscribers are chained into one multicast delegate; when
                // no subscriber handles TEvent, handler stays null and the method returns false.
                if (handler is null)
                {
                    handler = additionalHandler;
                }
                else
                {
                    handler += additionalHandler;
                }
            }

            return handler is not null;
        }

        void OnCommandStarted(CommandStartedEvent @event)
        {
            if (this.filteredCommands.Contains(@event.CommandName))
                return;

            var activity = new Activity(ActivityName);
            var collectionName = @event.GetCollectionName();
            // Example: a find on the collection orders is named orders.find; a command with no
            // collection name is named mongodb.<command>.
            activity.DisplayName = collectionName is null ? "mongodb." + @event.CommandName : $"{collectionName}.{@event.CommandName}";

            activity.AddTag("db.system", "mongodb");
            activity.AddTag("db.connection_id", @event.ConnectionId?.ToString());
            activity.AddTag("db.name", @event.DatabaseNamespace?.DatabaseName);
            activity.AddTag("db.mongodb.collection", collectionName);
            activity.AddTag("db.operation", @event.CommandName);

            // Null when the event has no connection or server id; then neither case below matches
            // and no peer tags are added.
            var endPoint = @event.ConnectionId?.ServerId?.EndPoint;
            activity.AddTag("net.transport", "ip_tcp");

            switch (endPoint)
            {
                // IP endpoints add address and port, and DNS endpoints add host name and port;
                // other endpoint types add no peer tags.
                case IPEndPoint ip:
                    activity.AddTag("net.peer.port", ip.Port.ToString());
                    activity.AddTag("net.sock.peer.addr", ip.Address.ToString());
                    break;
                case DnsEndPoint dns:
                    activity.AddTag("net.peer.name", dns.Host);
                    activity.AddTag("net.peer.port", dns.Port.ToString());
                    break;
            }

            if (enableMongoCommandTextInstrumentation)
                activity.AddTag("db.statement", @event.Command.ToString());

            // StartActivity starts the prepared activity and returns it, so it becomes a child of
            // whatever Activity was current when the command began.
            var startedActivity = MongoDbDiagnosticListener.Default.Value.StartActivity(activity, ActivityKind.Client);

            // Tenant and user ids carried as baggage from parent activities are copied into tags
            // so they show on this span; absent baggage adds nothing.
            if (startedActivity.GetBaggageItem(TenantId) != null)
                startedActivity.AddTag(TenantId, startedActivity.GetBaggageItem(TenantId));

            if (startedActivity.GetBaggageItem(UserId) != null)
                startedActivity.AddTag(UserId, startedActivity.GetBaggageItem(UserId));

            // If a request id is seen twice, TryAdd keeps the first activity.
            this.activityMap.TryAdd(@event.RequestId, startedActivity);
        }

        void OnCommandSucceeded(CommandSucceededEvent @event)
        {
            // TryRemove both finds and clears the entry, so a second finish event for the same
            // request does nothing.
            if (this.activityMap.TryRemove(@event.RequestId, out var activity))
            {
                WithReplacedActivityCurrent(activity, () =>
                {
                    activity.SetStatus(ActivityStatusCode.Ok);
                    MongoDbDiagnosticListener.Default.Value.StopActivity(activity, null);
                });
            }
        }

        void OnCommandFailed(CommandFailedEvent @event)
        {
            if (this.activityMap.TryRemove(@event.RequestId, out var activity))
            {
                WithReplacedActivityCurrent(activity, () =>
                {
                    // Exception details are added only when listeners asked for all data; the
                    // error status is set either way.
                    if (activity.IsAllDataRequested)
                    {
                        activity.AddTag("exception.type", @event.Failure.GetType().FullName);
                        activity.AddTag("exception.message", @event.Failure.Message);
                        activity.AddTag("exception.stacktrace", @event.Failure.StackTrace);
                    }
                    activity.SetStatus(ActivityStatusCode.Error);
                    MongoDbDiagnosticListener.Default.Value.StopActivity(activity, null);
                });
            }
        }

        /// <summary>
        /// Renders a DNS endpoint as host:port and any other endpoint through its own ToString.
        /// </summary>
        static string FormatEndPoint(EndPoint endPoint)
        {
            if (endPoint is DnsEndPoint dnsEndPoint)
                return $"{dnsEndPoint.Host}:{dnsEndPoint.Port}";

            return endPoint.ToString();
        }

        /// <summary>
        /// <see cref="Activity"/> objects propagate between execution contexts via the <see cref="Activity.Current" /> and then into the <see cref="CommandListener"/> callbacks.
        ///
        /// They are stopped (<see cref="Activity.Stop" /> and <see cref="DiagnosticSource.StopActivity" /> in the correct order.
        /// because of this. Even when 'disposed' out of order, they still stop in the order they started.
        ///
        /// Deviations from this pattern cause undesirable side effects (see: https://github.com/open-telemetry/opentelemetry-dotnet/pull/400/files#r407187479 )
        ///
        /// e.g. activity created in operation "sampledquery" [TraceId 123] is not stopped before the activity created in child operation "wasProduct"
        ///
        /// activity.Stop() for sampledquery
        /// activity.Stop() for wasProduct
        ///
        /// DiagnosticSource.StopActivity(sampledQuery)
        /// DiagnosticSource.StopActivity(wasProduct)
        ///
        /// - Now there is an activity with TraceId 123 reported, which is the child, and it has another trace request its parent SpanId.
        /// </summary>
        /// <param name="activity">Activity to replace the current.</param>
        /// <param name="action">Action to execute once the current Activity replaced.</param>
        static void WithReplacedActivityCurrent(Activity activity, Action action)
        {
            var current = Activity.Current;
            try
            {
                // Making the finishing activity current means listeners notified during
                // StopActivity see it as Activity.Current.
                Activity.Current = activity;
                action();
            }
            finally
            {
                // Restored in finally, so an exception from the action still leaves the caller's
                // current activity in place.
                Activity.Current = current;
            }
        }
    }
}
