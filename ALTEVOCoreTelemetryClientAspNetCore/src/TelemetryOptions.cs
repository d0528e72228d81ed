/*
 * Settings read from the Telemetry configuration section and passed to AddTelemetry;
 * ConsoleStructureLogging defaults to false.
 */
namespace ALTEVO.Core.Telemetry.Client.AspNetCore
{
    public class TelemetryOptions
    {
        public string ServiceName { get; set; }
        public string InstrumentationKey { get; set; }
        public string Endpoint { get; set; }
        public string ApiVersion { get; set; }
        public string LogDirectory { get; set; }
        public bool ConsoleStructureLogging { get; set; } = false;
    }
}
