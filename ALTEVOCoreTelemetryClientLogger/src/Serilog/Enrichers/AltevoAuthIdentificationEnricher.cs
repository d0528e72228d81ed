/*
 * Copies the tenant and user identifiers from the current Activity's baggage onto each log event.
 * An item that is missing adds nothing, and a same-named property already present on the event is
 * kept.
 */
using Serilog.Core;
using Serilog.Events;
using System.Diagnostics;

namespace ALTEVO.Core.Telemetry.Client.Logger.Serilog.Enrichers
{
    public class AltevoAuthIdentificationEnricher : ILogEventEnricher
    {
        const string AltevoTenantId = "altevo_tenant_id";
        const string AltevoUserId = "altevo_user_id";

        public void Enrich(LogEvent logEvent, ILogEventPropertyFactory propertyFactory)
        {
            // With no ambient activity the event is left untouched.
            if (Activity.Current == null)
                return;

            if (Activity.Current.GetBaggageItem(AltevoTenantId) != null)
                logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty(AltevoTenantId, Activity.Current.GetBaggageItem(AltevoTenantId)));

            if (Activity.Current.GetBaggageItem(AltevoUserId) != null)
                logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty(AltevoUserId, Activity.Current.GetBaggageItem(AltevoUserId)));
        }
    }
}
