/*
 * Carries a trace message and severity; ToAI maps the severity and builds an Application Insights
 * trace, throwing for undefined severity values.
 */
using ApplicationInsights = Microsoft.ApplicationInsights.DataContracts;

namespace ALTEVO.Core.Telemetry.Client.DataContracts
{
    public class TraceTelemetry
    {
        public string Message { get; set; }
        public SeverityLevel SeverityLevel { get; set; }

        internal ApplicationInsights.TraceTelemetry ToAI()
        {
            return new ApplicationInsights.TraceTelemetry(Message, SeverityLevel.ToApplicationInsights());
        }
    }
}
