/*
 * Registers tenant-resolution strategies and a tenant store into a service collection through
 * chained calls, each returning the same builder. Strategies are appended, so several can sit side
 * by side under ITenantResolveStrategy. A store is added only when no ITenantStore is registered
 * yet, so the first store registered wins.
 */
using System;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;
using ALTEVO.Core.Multitenancy.Strategies;

namespace ALTEVO.Core.Multitenancy.Dependency
{
    public class MultiTenantBuilder
    {
        public IServiceCollection Services { get; set; }

        public MultiTenantBuilder(IServiceCollection services)
        {
            Services = services;
        }

        public MultiTenantBuilder AddTenantResolveStrategy<TIdentifierStrategy>(ServiceLifetime lifetime,
            params object[] parameters) where TIdentifierStrategy : ITenantResolveStrategy
        {
            // Activator picks the constructor that matches the given arguments and builds a new
            // strategy whenever the container resolves one for this lifetime; the provider
            // argument goes unused, so the strategy gets no injected services.
            ServiceDescriptor serviceDescriptor = ServiceDescriptor.Describe(typeof(ITenantResolveStrategy),
                provider => (TIdentifierStrategy)Activator.CreateInstance(typeof(TIdentifierStrategy), parameters), lifetime);
            Services.Add(serviceDescriptor);
            return this;
        }

        public MultiTenantBuilder AddTenantResolveStrategy<TIdentifierStrategy>(ServiceLifetime lifetime,
            Func<IServiceProvider, object> factoryImplementation) where TIdentifierStrategy : ITenantResolveStrategy
        {
            ServiceDescriptor serviceDescriptor =
                ServiceDescriptor.Describe(typeof(ITenantResolveStrategy), factoryImplementation, lifetime);
            Services.Add(serviceDescriptor);
            return this;
        }

        public MultiTenantBuilder AddTenantStore<TTenantStore>(ServiceLifetime lifetime, params object[] parameters) where TTenantStore : ITenantStore
        {
            ServiceDescriptor serviceDescriptor = ServiceDescriptor.Describe(typeof(ITenantStore),
                provider => (TTenantStore) Activator.CreateInstance(typeof(TTenantStore), parameters), lifetime);
            // TryAdd keeps any earlier ITenantStore registration, so a second AddTenantStore call
            // has no effect.
            Services.TryAdd(serviceDescriptor);
            return this;
        }

        public MultiTenantBuilder AddTenantStore<TTenantStore>(ServiceLifetime lifetime,
            Func<IServiceProvider, object> factoryImplementation) where TTenantStore : ITenantStore
        {
            ServiceDescriptor serviceDescriptor =
                ServiceDescriptor.Describe(typeof(ITenantStore), factoryImplementation, lifetime);
            Services.TryAdd(serviceDescriptor);
            return this;
        }
        
    }
}
