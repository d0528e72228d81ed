/*
 * Carries an event name and converts it, through ToAI, into a new Application Insights event
 * telemetry object.
 */
namespace ALTEVO.Core.Telemetry.Client.DataContracts
{
    public class EventTelemetry
    {
        public string EventName { get; set; }

        internal Microsoft.ApplicationInsights.DataContracts.EventTelemetry ToAI()
        {
            return new Microsoft.ApplicationInsights.DataContracts.EventTelemetry(EventName);
        }
    }
}
