/*
 * Wires the integration into dependency injection. The data integration path binds and validates
 * options from a named configuration section, then adds the data service facade, identity provider
 * client and a hosted configuration service. The process queue path registers MongoDB class maps,
 * repositories with tenant accessors and migrations, and then scans assemblies for command and
 * query handlers. BsonClassMap registrations are process-wide and throw if a type is mapped twice,
 * so the methods that register them belong in a single startup call.
 */
using System.Reflection;
using ALTEVO.Core.Multitenancy.MongoDb.Extensions;
using ALTEVO.Core.Processing;
using ALTEVO.IdentityProvider.AspNetCore.Extensions;
using ALTEVO.IdentityProvider.Connector;
using ALTEVO.IdentityProvider.Connector.Options;
using SYTANIA.NEO.CL.Morpheus.Core;
using SYTANIA.NEO.CL.Morpheus.Integration.Commands;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.BackgroundServices;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Clients;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Consumers;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Extensions;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Facades;
using SYTANIA.NEO.CL.Morpheus.Integration.Entities;
using SYTANIA.NEO.CL.Morpheus.Integration.Interfaces;
using SYTANIA.NEO.CL.Morpheus.Integration.MongoDb.Repositories;
using SYTANIA.NEO.CL.Morpheus.Integration.Queries;
using SYTANIA.NEO.CL.Morpheus.Integration.QueryHandlers;
using SYTANIA.NEO.CL.Morpheus.Integration.Repositories;
using SYTANIA.NEO.CL.Morpheus.Integration.Services;
using MassTransit;
using Microsoft.ApplicationInsights.DependencyCollector;
using Microsoft.ApplicationInsights.AspNetCore.Extensions;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.DependencyInjection.Extensions;
using MongoDB.Bson.Serialization.Serializers;
using Scrutor;
using System.Linq.Expressions;

namespace SYTANIA.NEO.CL.Morpheus.Integration;

public static class StartupMorpheusIntegration
{
  public static IServiceCollection AddMorpheusDataIntegration<TOptions>(this IServiceCollection services, IConfiguration configuration, IList<(Assembly Assembly, string FileName)> dataTransformations, string integrationOptionsName)
      where TOptions : class, IDataServiceIntegrationOptions
  {
    // ValidateOnStart makes data annotation failures in the bound options stop the host at startup
    // instead of surfacing on first use.
    services.AddOptions<TOptions>().
      BindConfiguration(integrationOptionsName).
      ValidateDataAnnotations().
      ValidateOnStart();

    services.AddTransient<IDataServiceFacade, DataServiceFacade<TOptions>>();

    // dataTransformations pairs each assembly with a file name and is passed through unchanged.
    services.AddDataIntegration<TOptions>(configuration, dataTransformations);

    // Client options are read from the "IdentityProviderClientOptions" section of the
    // configuration.
    services.Configure<IdentityProviderClientOptions>(configuration.GetSection("IdentityProviderClientOptions"));
    services.AddIdentityProviderClient();
    services.AddScopedServiceClientHelper<IIdentityProviderClient>();

    services.AddHostedService<DataServiceConfigurationService>();

    return services;
  }

  public static IServiceCollection AddMorpheusIntegrationDocument<Facade, Client>(this IServiceCollection services)
    where Facade : class, IIntegrationDocumentFacade
    where Client : class, IIntegrationDocumentClient
  {
    // TryAdd leaves any earlier registration in place, so the first facade and client registered
    // win; the client is scoped while the facade is transient, so facades resolved in one scope
    // share that scope's client.
    services.TryAddTransient<IIntegrationDocumentFacade, Facade>();
    services.TryAddScoped<IIntegrationDocumentClient, Client>();
    return services;
  }
  public static IServiceCollection AddMorpheusIntegrationFile<Facade, Client>(this IServiceCollection services)
    where Facade : class, IIntegrationFileFacade
    where Client : class, IIntegrationFileClient
  {
    services.TryAddTransient<IIntegrationFileFacade, Facade>();
    services.TryAddScoped<IIntegrationFileClient, Client>();
    return services;
  }

  /// <summary>
  /// Attaches the consumers for created, updated and deleted data record events to one receive
  /// endpoint; regContext resolves them from the container.
  /// </summary>
  public static void AddMorpheusDataIntegrationConsumers(this IReceiveEndpointConfigurator ep, IBusRegistrationContext regContext)
  {
    ep.Consumer<DataIntegrationDataRecordCreatedEventConsumer>(regContext);
    ep.Consumer<DataIntegrationDataRecordUpdatedEventConsumer>(regContext);
    ep.Consumer<DataIntegrationDataRecordDeletedEventConsumer>(regContext);
  }

  public static IServiceCollection AddMorpheusProcessQueueIntegrationMongoDb<TFacade, TOptions>(this IServiceCollection services, IConfiguration configuration)
      where TFacade : class, IBaseIntegrationProcessFacade
      where TOptions : class, IBaseOptions
  {
    // Data uses an ObjectSerializer that allows all types, so whatever object the queue entry
    // carries can be written and read back; ignoring extra elements lets stored documents carry
    // fields the class lacks.
    MongoDB.Bson.Serialization.BsonClassMap.RegisterClassMap<IntegrationProcessQueue>(map =>
    {
      map.AutoMap();
      _ = map.MapProperty(b => b.Data).
            SetSerializer(new ObjectSerializer(ObjectSerializer.AllAllowedTypes));
      map.SetIgnoreExtraElements(true);
    });

    MongoDB.Bson.Serialization.BsonClassMap.RegisterClassMap<IntegrationQueueInfo>(map =>
    {
      map.AutoMap();
      map.SetIgnoreExtraElements(true);
    });

    MongoDB.Bson.Serialization.BsonClassMap.RegisterClassMap<IntegrationExecutionResult>(map =>
    {
      map.AutoMap();
      // The Exception property is unmapped, so it is not persisted with the execution result.
      map.UnmapProperty(mmb => mmb.Exception);
      map.SetIgnoreExtraElements(true);
    });

    // Each repository is registered under its read-write and read-only interfaces, plus a tenant
    // accessor for the same pair.
    services.AddRepository<IIntegrationProcessQueueRepository, IIntegrationProcessQueueReadOnlyRepository, IntegrationProcessQueueRepository>();
    _ = services.AddTenantRepositoryAccessor<IIntegrationProcessQueueRepository, IIntegrationProcessQueueReadOnlyRepository, IntegrationProcessQueueRepository>();

    services.AddRepository<IIntegrationQueueInfoRepository, IIntegrationQueueInfoReadOnlyRepository, IntegrationQueueInfoRepository>();
    _ = services.AddTenantRepositoryAccessor<IIntegrationQueueInfoRepository, IIntegrationQueueInfoReadOnlyRepository, IntegrationQueueInfoRepository>();

    services.AddHybridMongoDbMigration();

    services.AddTransient<IBaseIntegrationProcessFacade, TFacade>();

    // Handler scanning and telemetry setup run last, after the queue storage is registered.
    AddMorpheusIntegration<TOptions>(services, configuration);

    return services;
  }

  /// <summary>
  /// Adds MongoDB mapping and serializer configuration for the generic data type.
  /// </summary>
  /// <typeparam name="IntegrationProcessQueueDataType">Should be 100% compatible with 
  /// <see cref="IntegrationProcessQueue.Data"/>.</typeparam>
  public static void AddMorpheusIntegrationMongoDbProcessQueueDataType<IntegrationProcessQueueDataType>()
    where IntegrationProcessQueueDataType : class
  {
    // AutoMap covers the caller's type with default conventions; use the overload that takes an
    // initializer when custom mapping is needed, but only one of them per type.
    MongoDB.Bson.Serialization.BsonClassMap.RegisterClassMap<IntegrationProcessQueueDataType>(map =>
    {
      map.AutoMap();
      map.SetIgnoreExtraElements(true);
    });
  }

  public static void AddMorpheusIntegrationMongoDbProcessQueueDataType<IntegrationProcessQueueDataType>(Action<MongoDB.Bson.Serialization.BsonClassMap<IntegrationProcessQueueDataType>> classMapInitializer)
    where IntegrationProcessQueueDataType : class
  {
    // The caller's initializer fully defines the map; nothing is added to it here.
    MongoDB.Bson.Serialization.BsonClassMap.RegisterClassMap(classMapInitializer);
  }

  private static IServiceCollection AddMorpheusIntegration<TOptions>(IServiceCollection services, IConfiguration configuration)
                  where TOptions : class, IBaseOptions
  {
    // Adds "IntegrationBackgroundService" to the diagnostic source activities that the Application
    // Insights dependency module tracks.
    services.ConfigureTelemetryModule<DependencyTrackingTelemetryModule>((module, o) =>
    {
      module.IncludeDiagnosticSourceActivities.Add("IntegrationBackgroundService");
    });

    // Three passes: the first two pick up command handlers with and without a result type from the
    // assembly of IntegrationProcessQueueSkipCommand, and the third picks up query handlers from
    // the assembly of GetAllIntegrationProcessQueuesQueryHandler. Each class is registered as
    // transient under every interface it implements.
    _ = services.Scan(scan =>
    {
      _ = scan
        .FromAssembliesOf(typeof(IntegrationProcessQueueSkipCommand))
        .AddClasses(classes =>
        {
          _ = classes.AssignableTo(typeof(ICommandHandler<,>));
        })
        .AsImplementedInterfaces()
        .WithTransientLifetime();

      _ = scan
        .FromAssembliesOf(typeof(IntegrationProcessQueueSkipCommand))
        .AddClasses(classes =>
        {
          _ = classes.AssignableTo(typeof(ICommandHandler<>));
        })
        .AsImplementedInterfaces()
        .WithTransientLifetime();

      _ = scan
        .FromAssembliesOf(typeof(GetAllIntegrationProcessQueuesQueryHandler))
        .AddClasses(classes =>
        {
          _ = classes.AssignableTo(typeof(IQueryHandler<,>));
        })
        .AsImplementedInterfaces()
        .WithTransientLifetime();
    });

    return services;

  }
}
