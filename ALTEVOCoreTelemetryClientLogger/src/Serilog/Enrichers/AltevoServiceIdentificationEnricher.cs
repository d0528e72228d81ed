/*
 * Adds the service name as altevo_service_name to each log event. Nothing is added when the name
 * is null or empty or when the event already carries that property, and the name stays fixed for
 * the enricher's lifetime.
 */
using Serilog.Core;
using Serilog.Events;

namespace ALTEVO.Core.Telemetry.Client.Logger.Serilog.Enrichers
{
    public class AltevoServiceIdentificationEnricher : ILogEventEnricher
    {
        const string AltevoServiceNameKey = "altevo_service_name";

        private readonly string altevoServiceName;

        public AltevoServiceIdentificationEnricher(string altevoServiceName)
        {
            this.altevoServiceName = altevoServiceName;
        }

        public void Enrich(LogEvent logEvent, ILogEventPropertyFactory propertyFactory)
        {
            if (!string.IsNullOrEmpty(altevoServiceName))
                logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty(AltevoServiceNameKey, altevoServiceName));
        }
    }
}
