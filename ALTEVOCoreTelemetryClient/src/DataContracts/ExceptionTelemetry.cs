/*
 * Wraps an exception reference and converts it, through ToAI, into a new Application Insights
 * exception telemetry object.
 */
namespace ALTEVO.Core.Telemetry.Client.DataContracts
{
    public class ExceptionTelemetry
    {
        public System.Exception Exception { get; set; }

        internal Microsoft.ApplicationInsights.DataContracts.ExceptionTelemetry ToAI()
        {
            return new Microsoft.ApplicationInsights.DataContracts.ExceptionTelemetry(Exception);
        }
    }
}
