/*
 * Registers messaging services: the identity holder and accessor, a singleton security service,
 * MassTransit with optional bus configuration, and diagnostic observers for consume and publish.
 */
using ALTEVO.Core.Identity;
using ALTEVO.Core.Messaging.Observers;
using MassTransit;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;

namespace ALTEVO.Core.Messaging.Extensions;

public static class MessagingServiceCollectionExtensions
{
    public static IServiceCollection AddMessaging(this IServiceCollection services, Action<IBusRegistrationConfigurator>? configure = null)
    {
        services.AddMessagingIdentity();

        services.AddMessagingSecurity();

        services.AddMassTransit(configure);

        services.AddConsumeObserver<ConsumeDiagnosticObserver>();

        services.AddPublishObserver<PublishDiagnosticObserver>();

        return services;
    }

    public static IServiceCollection AddMessagingIdentity(this IServiceCollection services)
    {
        // TryAdd keeps the first registration, so this factory, which builds the holder from the
        // scoped security context holder, wins over the plain registration below.
        services.TryAddScoped<IdentityUserHolder>(serviceProvider =>
        {
            var scope = serviceProvider.GetRequiredService<ScopedContextHolder<IRequestSecurityContext>>();

            return new IdentityUserHolder(scope);
        });

        services.TryAddScoped<IdentityUserHolder>();

        // Plain AddScoped, so repeat calls add duplicates; within one scope the accessor resolves
        // to the same holder instance.
        services.AddScoped<IIdentityUserAccessor>(r => r.GetRequiredService<IdentityUserHolder>());

        return services;
    }

    public static IServiceCollection AddMessagingSecurity(this IServiceCollection services)
    {
        // TryAdd leaves any earlier security service registration in place.
        services.TryAddSingleton<IMessagingSecurityService, MessagingSecurityService>();

        return services;
    }
}
