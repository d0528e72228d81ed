using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.Extensions;
using ALTEVO.Core.ApiConnector.Models;
using ALTEVO.Core.Multitenancy.MongoDb.Extensions;
using ALTEVO.IdentityManager.AspNetCore.Extensions;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.SubjectManager.Connector.Extensions;
using ALTEVO.SubjectManager.Connector.Options;

using SYTANIA.NEO.CL.Morpheus.Core.Clients;
using SYTANIA.NEO.CL.Morpheus.Core.Entities;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Core.MongoDb.Repositories;
using SYTANIA.NEO.CL.Morpheus.Core.QueryHandlers;
using SYTANIA.NEO.CL.Morpheus.Core.Repositories;

using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;

using MongoDB.Bson.Serialization;

using Scrutor;

using System;

namespace SYTANIA.NEO.CL.Morpheus.Core
{
    /// <summary>
    /// Provides extension methods for configuring core services of the Morpheus application.
    /// </summary>
    /// <remarks>The AddMorpheusCore extension method is intended to be used during application startup to
    /// register and configure essential API client services required by the Morpheus core. It ensures that services such
    /// as IOrganizationClient and IContentConverter are available for dependency injection. This method is designed to
    /// be invoked on an IServiceCollection instance created by the application host or test framework.</remarks>
    public static class StartupMorpheusCore
    {
        /// <summary>
        /// Registers API client services required by the Morpheus core application with the specified dependency injection container.
        /// </summary>
        /// <remarks>This method should be called during application startup to ensure that all required
        /// API client services are available for dependency injection throughout the Morpheus core library. It configures
        /// the necessary scoped services to support API interactions.</remarks>
        /// <param name="services">The service collection to which the Morpheus core services will be added.</param>
        /// <returns>An updated service collection that includes the registered API client dependencies.</returns>
        public static IServiceCollection AddMorpheusCore(this IServiceCollection services, IConfiguration configuration)
        {
            // The two client registrations are singletons while the content converter is scoped,
            // so anything a singleton client depends on must not be scoped or it is captured for
            // the whole process.
            services.AddSingleton<ISpaceOwnerClient, SpaceOwnerClient>()
                .AddSingleton<IOrganizationClient, OrganizationClient>()
                .AddScoped<IContentConverter, ContentConverter>()
                .AddApiClientHelper();

            // 1. Configure Options (if they are not using the standard "SectionName" convention)
            services.Configure<SubjectManagerClientOptions>(
                configuration.GetSection("SubjectManagerClientOptions"));

            // An exception thrown while registering the subject manager client is swallowed here
            // and startup continues; the client is then simply absent and only fails when
            // something resolves it.
            try
            {
                // 2. Register the SubjectManager
                services.AddSubjectManagerClient();
            }
            catch (Exception ex)
            {
                // The message is read into a local and discarded, so nothing is logged or
                // rethrown.
                var m = ex.Message;
            }

            // 1. Configure Options (if they are not using the standard "SectionName" convention)
            services.Configure<IdentityManagerClientOptions>(
                configuration.GetSection("IdentityManagerClientOptions"));

            // As with the subject manager, a registration failure here is swallowed and startup
            // goes on without the identity manager client.
            try
            {
                // 2. Register the IdentityManager
                services.AddIdentityManagerClient();
            }
            catch (Exception ex)
            {
                // The message is discarded, so a failed identity manager registration leaves no
                // trace at startup.
                var m = ex.Message;
            }

            // The helper is added even when the identity manager registration above failed, so
            // resolving it then throws at request time rather than at startup.
            services.AddScopedServiceClientHelper<IIdentityManagerClient>();
            return services;
        }

        /// <summary>
        /// Adds core Morpheus options to the specified service collection and configures them based on the provided
        /// configuration section.
        /// </summary>
        /// <remarks>Options are automatically validated on application start using data annotations.
        /// Ensure that the configuration section matches the name specified in baseOptionsName and that the options type
        /// includes appropriate validation attributes to enforce constraints. This method is typically used to register
        /// strongly-typed options for dependency injection and validation.</remarks>
        /// <typeparam name="T">The type of options to configure. Must be a class that implements IBaseOptions.</typeparam>
        /// <param name="services">The service collection to which the options will be added. Cannot be null.</param>
        /// <param name="baseOptionsName">The name of the configuration section from which to bind the options. Cannot be null or empty.</param>
        /// <returns>Add Morpheus Core Options with Data Annotations Validation on Start.</returns>
        public static IServiceCollection AddMorpheusCoreOptions<T>(this IServiceCollection services, string baseOptionsName)
            where T : class, IBaseOptions
        {
            // Binding reads the section named by baseOptionsName, and ValidateOnStart makes the
            // host fail during startup when a data annotation rule is broken, instead of on the
            // first options access.
            services.AddOptions<T>()
                .BindConfiguration(baseOptionsName)
                .ValidateDataAnnotations()
                .ValidateOnStart();

            // Returns the same collection so the call can be chained.
            return services;
        }

        /// <summary>
        /// Registers the specified service client helper as a scoped service if it is not already registered.
        /// </summary>
        /// <remarks>This method does not register the underlying service client (IClient), which must be
        /// registered separately. The helper is registered with a scoped lifetime; if the underlying client is not
        /// available, resolution of the helper will fail with an exception.</remarks>
        /// <typeparam name="IClient">The type of the service client interface to provide injection for. Must be a type accepted by the dependency
        /// injection container.</typeparam>
        /// <param name="services">The service collection to which the service client helper is added.</param>
        /// <returns>An updated service collection that includes the registered service client helper.</returns>
        public static IServiceCollection AddScopedServiceClientHelper<IClient>(this IServiceCollection services)
        {
            // TryAddScoped keeps any registration that already exists for this helper type, so a
            // second call, or a call after the transient variant, changes nothing.
            services.TryAddScoped<IServiceClientHelper<IClient>, ServiceClientHelper<IClient>>();
            return services;
        }

        /// <summary>
        /// Registers a transient service client helper for the specified client interface in the dependency injection
        /// container.
        /// </summary>
        /// <remarks>Use this method to automatically provide injection of a service client helper for
        /// services requiring the specified client interface. The helper is registered with a transient lifetime, meaning
        /// a new instance is created for each resolution.</remarks>
        /// <typeparam name="IClient">The type of the service client interface to register. Must be an interface type that the service client helper
        /// can support.</typeparam>
        /// <param name="services">The service collection to which the service client helper will be added.</param>
        /// <returns>The original service collection with the service client helper registered.</returns>
        public static IServiceCollection AddTransientServiceClientHelper<IClient>(this IServiceCollection services)
        {
            // TryAddTransient keeps any existing registration, so whichever of the scoped or
            // transient variant runs first decides the helper's lifetime.
            services.TryAddTransient<IServiceClientHelper<IClient>, ServiceClientHelper<IClient>>();
            return services;
        }

        /// <summary>
        /// Adds MongoDB-backed lookup repositories and related services to the specified dependency injection container.
        /// </summary>
        /// <remarks>This method registers the lookup repositories and the lookup entity class map for
        /// MongoDB serialization. It also configures multitenancy and migration support. Call this method during
        /// application startup to enable lookup functionality backed by MongoDB.</remarks>
        /// <typeparam name="TOptions">The options type used to configure MongoDB connection and repository settings. Must be a class that implements
        /// IBaseOptions.</typeparam>
        /// <param name="services">The service collection to which the MongoDB lookup services will be added.</param>
        /// <param name="configuration">The application configuration used to bind options for MongoDB integration.</param>
        /// <returns>The same service collection instance, enabling method chaining for additional service registrations.</returns>
        public static IServiceCollection AddMorpheusLookupMongoDb<TOptions>(this IServiceCollection services, IConfiguration configuration)
            where TOptions : class, IBaseOptions
        {
            // BsonClassMap.RegisterClassMap throws if a map for LookupEntity is already
            // registered, so this method must run only once per process.
            BsonClassMap.RegisterClassMap<LookupEntity>(map =>
            {
                map.AutoMap();
                // Extra fields in stored documents are skipped rather than failing
                // deserialization, so documents that carry fields LookupEntity lacks can still be
                // read.
                map.SetIgnoreExtraElements(true);
            });

            // Registers the repository under both its read-write and its read-only interface.
            services.AddRepository<ILookupEntityRepository, ILookupEntityReadOnlyRepository, LookupEntityRepository>();
            // Adds per-tenant access to the same repository type, in line with the multi-tenant
            // MongoDB extensions.
            services.AddTenantRepositoryAccessor<ILookupEntityRepository, ILookupEntityReadOnlyRepository, LookupEntityRepository>();
            services.AddHybridMongoDbMigration();

            // The query handlers are registered only through this method, so a host that skips the
            // MongoDB setup gets no lookup handlers.
            AddMorpheusLookup<TOptions>(services, configuration);
            return services;
        }

        /// <summary>
        /// Registers the MorpheusLookup query handlers with the specified dependency injection container.
        /// </summary>
        /// <remarks>This method scans the assembly containing the lookup query handlers for classes implementing
        /// IQueryHandler and registers them as transient services under their implemented interfaces.</remarks>
        /// <typeparam name="TOptions">The options type that implements IBaseOptions.</typeparam>
        /// <param name="services">The service collection to which the MorpheusLookup services will be added.</param>
        /// <param name="configuration">The application configuration.</param>
        private static void AddMorpheusLookup<TOptions>(this IServiceCollection services, IConfiguration configuration)
            where TOptions : class, IBaseOptions
        {
            // Every class in the handler's assembly that implements IQueryHandler is registered as
            // transient under all of its interfaces, so a new handler needs no manual registration
            // as long as it lives in that assembly.
            services.Scan(scan => scan
                .FromAssembliesOf(typeof(GetAllLookupEntitiesByTypeQueryHandler))
                .AddClasses(classes => classes.AssignableTo(typeof(ALTEVO.Core.Processing.IQueryHandler<,>)))
                .AsImplementedInterfaces()
                .WithTransientLifetime());
        }
    }
}
