using ALTEVO.Core.Telemetry.Client.Logger.Serilog.Enrichers;
using Serilog;
using Serilog.Configuration;
using Serilog.Events;
using System;

namespace ALTEVO.Core.Telemetry.Client.Logger.Serilog.Extensions
{
    /// <summary>
    /// Extension methods that attach the custom enrichers to a Serilog enrichment configuration.
    /// </summary>
    public static class EnricherExtension
    {
        /// <summary>   Adds correlation information using Elastic Apm.</summary>
        ///
        /// <param name="enrichmentConfiguration">  The logger enrichment
        ///                                         configuration. </param>
        ///
        /// <returns>   A LoggerConfiguration. </returns>
        public static LoggerConfiguration WithElasticApmCorrelationInfo(
            this LoggerEnrichmentConfiguration enrichmentConfiguration)
        {
            // Each method throws on a null configuration instead of failing later inside With.
            if (enrichmentConfiguration == null) throw new ArgumentNullException(nameof(enrichmentConfiguration));

            // The enricher is created through its parameterless constructor by With<T>.
            return enrichmentConfiguration.With<ElasticApmEnricher>();
        }

        /// <summary>   Adds ALTEVO authentication identification. </summary>
        ///
        /// <param name="enrichmentConfiguration">  The logger enrichment
        ///                                         configuration. </param>
        ///
        /// <returns>   A LoggerConfiguration. </returns>
        public static LoggerConfiguration WithAltevoAuthIdentification
        (
            this LoggerEnrichmentConfiguration enrichmentConfiguration
        )
        {
            if (enrichmentConfiguration == null) throw new ArgumentNullException(nameof(enrichmentConfiguration));

            // This enricher reads tenant and user from Activity baggage, so it adds nothing
            // outside an active Activity.
            return enrichmentConfiguration.With<AltevoAuthIdentificationEnricher>();
        }

        /// <summary>   Adds ALTEVO service identification. </summary>
        ///
        /// <exception cref="ArgumentNullException">    Thrown when one or more required arguments are
        ///                                             null. </exception>
        ///
        /// <param name="enrichmentConfiguration">  The logger enrichment
        ///                                         configuration. </param>
        /// <param name="serviceName">              Name of the service. </param>
        ///
        /// <returns>   A LoggerConfiguration. </returns>
        public static LoggerConfiguration WithAltevoServiceIdentification(
            this LoggerEnrichmentConfiguration enrichmentConfiguration,
            string serviceName)
        {
            if (enrichmentConfiguration == null) throw new ArgumentNullException(nameof(enrichmentConfiguration));

            // A null or empty service name is accepted here; the enricher then adds no property.
            return enrichmentConfiguration.With(new AltevoServiceIdentificationEnricher(serviceName));
        }

        /// <summary>   Adds ALTEVO application code. </summary>
        ///
        /// <exception cref="ArgumentNullException">    Thrown when one or more required arguments are
        ///                                             null. </exception>
        ///
        /// <param name="enrichmentConfiguration">  The logger enrichment
        ///                                         configuration. </param>
        /// <param name="applicationCode">          The application code. </param>
        ///
        /// <returns>   A LoggerConfiguration. </returns>
        public static LoggerConfiguration WithAltevoApplicationCode(
            this LoggerEnrichmentConfiguration enrichmentConfiguration,
            string applicationCode)
        {
            if (enrichmentConfiguration == null) throw new ArgumentNullException(nameof(enrichmentConfiguration));

            // A null or empty application code is accepted here; the enricher then adds no
            // property.
            return enrichmentConfiguration.With(new AltevoApplicationCodeEnricher(applicationCode));
        }
    }
}
