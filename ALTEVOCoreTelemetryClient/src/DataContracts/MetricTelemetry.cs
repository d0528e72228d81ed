namespace ALTEVO.Core.Telemetry.Client.DataContracts
{
    /// <summary>
    /// This file holds MetricTelemetry; only the name and the value are modeled.
    /// </summary>
    public class MetricTelemetry
    {
        public string Name { get; set; }
        public double Sum { get; set; }

        internal Microsoft.ApplicationInsights.DataContracts.MetricTelemetry ToAI()
        {
            return new Microsoft.ApplicationInsights.DataContracts.MetricTelemetry(Name, Sum);
        }
    }
}
