/*
 * Sets up application logging on the host. The IHostBuilder overload reads the Telemetry,
 * AuthorizationServiceOptions and Logging:LogLevel configuration sections and turns the levels
 * into Serilog minimum levels. It then attaches the enrichers from EnricherExtension, an optional
 * daily rolling ECS file sink and one console sink. The older ILoggingBuilder overload only sends
 * Microsoft.Extensions.Logging output to Application Insights.
 */
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.Hosting;
using Microsoft.Extensions.Logging;
using Serilog;
using Serilog.Core;
using Serilog.Events;
using Serilog.Sinks.SystemConsole.Themes;
using System;
using System.IO;
using System.Reflection;
using Serilog.Exceptions;
using Elastic.CommonSchema.Serilog;
using ALTEVO.Core.Telemetry.Client.Logger.Serilog.Extensions;

namespace ALTEVO.Core.Telemetry.Client.Logger
{
    public static class LoggerBuilderExtensions
    {
        [Obsolete("Use AddTelemetryLogger with IHostBuilder instead")]
        public static ILoggingBuilder AddTelemetryLogger(this ILoggingBuilder builder)
        {
            builder.AddApplicationInsights();
            // An empty category name matches every category, so this provider receives events from
            // Trace upward.
            builder.AddFilter<Microsoft.Extensions.Logging.ApplicationInsights.ApplicationInsightsLoggerProvider>("", LogLevel.Trace);

            return builder;
        }

        public static IHostBuilder AddTelemetryLogger(this IHostBuilder builder)
        {
            // The callback runs when the host is built. preserveStaticLogger false lets Serilog
            // set the static Log.Logger, and writeToProviders false keeps events away from other
            // registered Microsoft.Extensions.Logging providers.
            return builder.UseSerilog((context, services, configuration) =>
            {
                var telemetryServiceName = context.Configuration.GetSection("Telemetry")?.GetValue<string>("ServiceName");
                var altevoApplicationCode = context.Configuration.GetSection("AuthorizationServiceOptions")?.GetValue<string>("ApplicationCode");
                var logDirectory = context.Configuration.GetSection("Telemetry")?.GetValue<string>("LogDirectory");
                var consoleStructureLogging = context.Configuration.GetSection("Telemetry")?.GetValue<bool?>("ConsoleStructureLogging");

                var logLevelSection = context.Configuration.GetSection("Logging")?.GetSection("LogLevel");
                if (logLevelSection != null)
                {
                    // Each child is one category/level pair. Values are compared case-sensitively,
                    // so "Trace" maps to Verbose, while "trace" or "None" fail to parse and that
                    // entry is skipped.
                    foreach (var logLevel in logLevelSection.GetChildren())
                    {
                        // Microsoft.Extensions.Logging names are taken by their Serilog equal.
                        if (!Enum.TryParse<LogEventLevel>(logLevel.Value switch { "Trace" => "Verbose", "Critical" => "Fatal", _ => logLevel.Value }, out var serilogLevel))
                            continue;

                        // Any key but Default is a source-context override. For example,
                        // "Microsoft.AspNetCore": "Warning" keeps that namespace at Warning and
                        // above while Default stays lower.
                        if (logLevel.Key != "Default")
                        {
                            configuration.MinimumLevel.Override(logLevel.Key, serilogLevel);
                            continue;
                        }

                        // Default sets the global floor, for example "Trace" → Verbose →
                        // MinimumLevel.Verbose(). A parsed value outside the named levels falls
                        // back to Information.
                        switch (serilogLevel)
                        {
                            case LogEventLevel.Verbose:
                                configuration.MinimumLevel.Verbose();
                                break;
                            case LogEventLevel.Debug:
                                configuration.MinimumLevel.Debug();
                                break;
                            case LogEventLevel.Information:
                                configuration.MinimumLevel.Information();
                                break;
                            case LogEventLevel.Warning:
                                configuration.MinimumLevel.Warning();
                                break;
                            case LogEventLevel.Error:
                                configuration.MinimumLevel.Error();
                                break;
                            case LogEventLevel.Fatal:
                                configuration.MinimumLevel.Fatal();
                                break;
                            default:
                                configuration.MinimumLevel.Information();
                                break;
                        }
                    }

                }

                // FromLogContext comes before the custom enrichers, and they use
                // AddPropertyIfAbsent, so a same-named property pushed onto the log context wins.
                // ReadFrom.Services also adds enrichers and sinks registered in the container.
                configuration
                        .ReadFrom.Services(services)
                        .Enrich.FromLogContext()  // Essential for capturing properties in log events
                        .Enrich.WithMachineName()
                        .Enrich.WithEnvironmentUserName()
                        .Enrich.WithEnvironmentName()
                        .Enrich.WithProcessId()
                        .Enrich.WithProcessName()
                        .Enrich.WithSpan()
                        .Enrich.WithExceptionDetails()
                        .Enrich.WithElasticApmCorrelationInfo()
                        .Enrich.WithAltevoAuthIdentification()
                        .Enrich.WithAltevoServiceIdentification(telemetryServiceName)
                        .Enrich.WithAltevoApplicationCode(altevoApplicationCode);

                if (!String.IsNullOrEmpty(logDirectory))
                {
                    // The file name falls back in turn to the entry assembly name, the service
                    // name, the application code and a fixed placeholder. For example, a null
                    // entry assembly with ServiceName "orders" gives orders-.log.
                    var logName = Assembly.GetEntryAssembly()?.GetName().Name;
                    logName = !String.IsNullOrEmpty(logName) ? logName : telemetryServiceName;
                    logName = !String.IsNullOrEmpty(logName) ? logName : altevoApplicationCode;
                    logName = !String.IsNullOrEmpty(logName) ? logName : "undefined-log-name";
                    // Serilog inserts the date before the extension. Because rollOnFileSizeLimit
                    // is false, a day's file stops growing at 1 GB until the next day, and only
                    // the newest 31 files are kept.
                    configuration.WriteTo.File(new EcsTextFormatter(), Path.Combine(logDirectory, logName + "-.log"), restrictedToMinimumLevel: LogEventLevel.Verbose, rollingInterval: RollingInterval.Day, fileSizeLimitBytes: 1073741824 /* 1 GB */, rollOnFileSizeLimit: false, retainedFileCountLimit: 31);
                }

                // Only an explicit true selects ECS JSON output; false or a missing key gives the
                // readable template.
                if (consoleStructureLogging.HasValue && consoleStructureLogging.Value)
                {
                    configuration.WriteTo.Console(new EcsTextFormatter());
                }
                else
                {
                    configuration.WriteTo.Console(
                        restrictedToMinimumLevel: LogEventLevel.Verbose,
                        outputTemplate: "[{Timestamp:yyyy-MM-ddTHH:mm:ss.fff} {Level:u3}] {Message:lj}{NewLine}{Exception}",
                        theme: AnsiConsoleTheme.Code);
                }
            }, preserveStaticLogger: false, writeToProviders: false);
        }
    }
}
