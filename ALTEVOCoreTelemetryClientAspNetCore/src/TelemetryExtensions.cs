using Microsoft.ApplicationInsights.AspNetCore.Extensions;
using Microsoft.ApplicationInsights.DependencyCollector;
using Microsoft.ApplicationInsights.WindowsServer.TelemetryChannel;
using Microsoft.Extensions.DependencyInjection;
using System;
using System.Diagnostics;

namespace ALTEVO.Core.Telemetry.Client.AspNetCore
{
    /// <summary>
    /// Telemetry Extensions:
    ///     Add the Service instance information (eg. role instance) via AltevoTelemetryInitializer
    ///     Add the custom AspNetDiagnosticObserver/AltevoKeyValueObserver to main AspNetCore listener and use HttpRequestIn.Start to register jwt token.
    ///     Register the ServerTelemetryChannel to persist telemetry events
    /// </summary>
    public static class TelemetryExtensions
    {
        public static IServiceCollection AddTelemetry(this IServiceCollection services, TelemetryOptions options)
        {
            // Subscribes globally for the process lifetime. Calling AddTelemetry twice adds a
            // second observer.
            DiagnosticListener.AllListeners.Subscribe(new AspNetDiagnosticObserver());

            Uri apiUri = new Uri(options.Endpoint.EndsWith("/") ? options.Endpoint : options.Endpoint + "/");
            Uri dataPlaneApi = new Uri(apiUri, "api/");
            // Registered before AddApplicationInsightsTelemetry, so this channel takes the place
            // of the default one.
            services.AddSingleton<Microsoft.ApplicationInsights.Channel.ITelemetryChannel>(new ServerTelemetryChannel());

            services.AddSingleton<Microsoft.ApplicationInsights.Extensibility.ITelemetryInitializer, AltevoTelemetryInitializer>();
            
            services.AddApplicationInsightsTelemetry(new ApplicationInsightsServiceOptions
            {
                ConnectionString = $"InstrumentationKey={options.InstrumentationKey};IngestionEndpoint={dataPlaneApi};",
                EnablePerformanceCounterCollectionModule = false,
                EnableRequestTrackingTelemetryModule = true,
                EnableEventCounterCollectionModule = false,
                EnableDependencyTrackingTelemetryModule = true, // Il HttpHandlerDiagnosticListener DiagnosticListener dipende dal dependency module
                EnableAppServicesHeartbeatTelemetryModule = false,
                EnableAzureInstanceMetadataTelemetryModule = false,

                EnableQuickPulseMetricStream = false,
                EnableAdaptiveSampling = true,
                EnableHeartbeat = false,  //Set the value of this field to true to enable collection of heartbeats.
                AddAutoCollectedMetricExtractor = false
            });

            services.AddSingleton<Telemetry>();

            // The dependency module records only the Activity sources listed here as dependencies.
            services.ConfigureTelemetryModule<DependencyTrackingTelemetryModule>((module, o) => 
                {
                    // Tracks the message broker operations as dependencies.
                    module.IncludeDiagnosticSourceActivities.Add("MassTransit"); 
                    // Abilita la registrazione dei trace information del driver MongoDb
                    module.IncludeDiagnosticSourceActivities.Add("MongoDB");
                }
            );

            return services;            
        }
    }
}
