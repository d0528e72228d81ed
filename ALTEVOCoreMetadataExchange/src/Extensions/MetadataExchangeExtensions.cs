/*
 * Registers the startup request publisher as a hosted service and attaches the request and accept
 * consumers to a receive endpoint, each resolved from the bus registration context.
 */
using MassTransit;
using Microsoft.Extensions.DependencyInjection;
using ALTEVO.Core.MetadataExchange;

namespace ALTEVO.Core.MetadataExchange.Extensions
{
    public static class MetadataExchangeExtensions
    {
        public static IServiceCollection AddMetadataExchange(this IServiceCollection services)
        {
            services.AddHostedService<MetadataExchange>();
            return services;

        }

        public static void UseMetadataExchangeRequest(this IReceiveEndpointConfigurator configurator, IBusRegistrationContext regContext)
        {
            configurator.Consumer<MetadataRequestConsumer>(regContext, epx =>
            {
                // Only one message at a time is handled by this consumer on the endpoint, so
                // requests are answered one after another rather than in parallel.
                epx.UseConcurrentMessageLimit(1);
            });
        }

        public static void UseMetadataExchangeAccept(this IReceiveEndpointConfigurator configurator, IBusRegistrationContext regContext)
        {
            configurator.Consumer<MetadataAcceptConsumer>(regContext, epx =>
            {
                epx.UseConcurrentMessageLimit(1);
            });
        }
    }
}
