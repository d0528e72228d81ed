/*
 * Stamps each log event with an application code captured at construction. A null or empty code
 * adds nothing, and an altevo_application_code property already on the event is left unchanged.
 */
using Serilog.Core;
using Serilog.Events;

namespace ALTEVO.Core.Telemetry.Client.Logger.Serilog.Enrichers
{
    public class AltevoApplicationCodeEnricher : ILogEventEnricher
    {
        const string AltevoApplicationCodeKey = "altevo_application_code";

        private readonly string altevoApplicationCode;

        public AltevoApplicationCodeEnricher(string altevoApplicationCode)
        {
            this.altevoApplicationCode = altevoApplicationCode;
        }

        public void Enrich(LogEvent logEvent, ILogEventPropertyFactory propertyFactory)
        {
            if (!string.IsNullOrEmpty(altevoApplicationCode))
                logEvent.AddPropertyIfAbsent(propertyFactory.CreateProperty(AltevoApplicationCodeKey, altevoApplicationCode));
        }
    }
}
