using System;

namespace ALTEVO.Core.Telemetry.Client
{
    /// <summary>
    /// Helper methods for telemetry configuration.
    /// </summary>
    public static class TelemetryHelpers
    {
        /// <summary>
        /// Creates an endpoint URI using root API URI and API version.
        /// </summary>
        /// <param name="endpoint">The root API URI (e.g. http://your.endpoint.example).</param>
        /// <param name="apiVersion">The numeric API version.</param>
        /// <returns>The endpoint URI as a string.</returns>
        [Obsolete("Do not use this method. EndpointUri is constructed in the AddTelemetry method.")]
        public static string GetEndpointUri(string endpoint, string apiVersion)
        {
            var endpointUri = endpoint + "/api/v" + apiVersion + "/EntryPoint/applicationInsightsStream";
            return endpointUri;
        }
    }
}
