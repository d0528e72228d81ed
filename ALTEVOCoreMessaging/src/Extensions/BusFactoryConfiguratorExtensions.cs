/*
 * Adds a chainable wrapper that hands an optional System.Text.Json options transform to the
 * serializer configuration and returns the same bus configurator.
 */
using System;
using System.Text.Json;
using ALTEVO.Core.Serialization.Configuration;
using MassTransit;

namespace ALTEVO.Core.Messaging.Extensions;

public static class BusFactoryConfiguratorExtensions
{
    public static IBusFactoryConfigurator ConfigureJsonSerializer(this IBusFactoryConfigurator busFactoryConfigurator,
                                                                  Func<System.Text.Json.JsonSerializerOptions, System.Text.Json.JsonSerializerOptions> configure = null)
    {
        busFactoryConfigurator.ConfigureJsonSerializerOptions(configure);
        return busFactoryConfigurator;
    }
}
