/*
 * Translates this library's SeverityLevel into the Application Insights SeverityLevel, so trace
 * wrappers can hand severities to the library.
 */
using System;
using ApplicationInsights = Microsoft.ApplicationInsights.DataContracts;

namespace ALTEVO.Core.Telemetry.Client.DataContracts
{
    internal static class SeverityLevelExtensions
    {
        public static ApplicationInsights.SeverityLevel ToApplicationInsights(this SeverityLevel severityLevel)
        {
            // Cases match by member name, not by numeric value, so reordering either enum leaves
            // the mapping unchanged.
            switch (severityLevel)
            {
                case SeverityLevel.Critical:
                    return ApplicationInsights.SeverityLevel.Critical;
                case SeverityLevel.Error:
                    return ApplicationInsights.SeverityLevel.Error;
                case SeverityLevel.Information:
                    return ApplicationInsights.SeverityLevel.Information;
                case SeverityLevel.Verbose:
                    return ApplicationInsights.SeverityLevel.Verbose;
                case SeverityLevel.Warning:
                    return ApplicationInsights.SeverityLevel.Warning;
                // Reached for any integer cast to SeverityLevel that names no member, for example
                // (SeverityLevel)7.
                default:
                    throw new ArgumentOutOfRangeException(nameof(severityLevel));
            }
        }
    }
}
