// The service host the Morpheus libraries (060 core, 075 sequence numbers, 017 integration, 029
// contracts) were written for, which is not in the repo: an ASP.NET Core app on 127.0.0.1 that makes
// the registrations, runs the two background services and the bus consumers, and hands out the
// facades. MongoDB is the in-memory stand-in (stubs/MongoServer), the REST services are the ALTEVO
// services stand-in and its DataService stand-in (stubs/AltevoServices), the bus MassTransit's
// in-memory transport.
using System.Net.Http.Json;
using System.Reflection;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Extensions;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Messaging.Extensions;
using ALTEVO.Core.Messaging.Filters;
using ALTEVO.Core.Multitenancy.Extensions;
using ALTEVO.Core.Multitenancy.MongoDb.Extensions;
using ALTEVO.Core.Persistence.MongoDb.Extensions;
using ALTEVO.Core.Processing;
using ALTEVO.DataService.Events;
using AltevoServices;
using MassTransit;
using MongoServer;
using SYTANIA.NEO.CL.Morpheus.Core;
using SYTANIA.NEO.CL.Morpheus.Core.Extensions;
using SYTANIA.NEO.CL.Morpheus.Core.Facades;
using SYTANIA.NEO.CL.Morpheus.Core.Providers;
using SYTANIA.NEO.CL.Morpheus.Core.Services;
using SYTANIA.NEO.CL.Morpheus.Integration;
using SYTANIA.NEO.CL.Morpheus.Integration.BackgroundServices;
using SYTANIA.NEO.CL.Morpheus.Integration.DataServiceIntegrations.Consumers;
using SYTANIA.NEO.CL.Morpheus.Integration.Facades;
using SYTANIA.NEO.CL.Morpheus.Integration.Services;
using SYTANIA.NEO.CL.Morpheus.SequenceNumbers;

namespace MorpheusExample;

/// <summary>The host's own options section "Morpheus": trace switches and the data-service integration.</summary>
public class HostOptions : IBaseOptions, IDataServiceIntegrationOptions
{
    public bool? EnableTraceQuery { get; set; }
    public bool? EnableTraceCommand { get; set; }
    public string ApplicationCode { get; set; }
    public string AgentCode { get; set; }
    public Guid DataAgentId { get; set; }
    public Guid DataSourceId { get; set; }
    /// <summary>
    /// Defaults to an empty list so a missing configuration entry leaves no null; the host fills it
    /// through the indexed key SubscribedModelIds:0.
    /// </summary>
    public IEnumerable<Guid> SubscribedModelIds { get; set; } = new List<Guid>();
}

/// <summary>
/// Owns the in-memory MongoDB server, the two service servers and the web app; StartAsync builds
/// them in dependency order and DisposeAsync tears them down in reverse.
/// </summary>
public sealed class MorpheusHost : IAsyncDisposable
{
    /// <summary>
    /// These identifiers are used for seeding, for AsOwnerAsync and for published events, so the
    /// seeded organization and tenant and the runtime identity always match.
    /// </summary>
    public const string TenantId = "tenant-1";
    public const string OrganizationId = "org-1";
    public const string OrganizationCode = "ORG1";
    /// <summary>
    /// Must equal the configured Morpheus:DataSourceId, which is built from it, and the
    /// DataSourceId of published record events.
    /// </summary>
    public static readonly Guid DataSourceId = new("6f1c3a52-8f0e-4b6a-9d59-3c0f2a7e1b10");

    private readonly InMemoryMongoServer mongo = new();

    public WebApplication App { get; private set; }
    public AltevoServer Services { get; private set; }
    public DataServiceServer DataService { get; private set; }

    /// <summary>Starts the stand-ins, seeds the space owner and the tenant, builds and starts the host.</summary>
    public static async Task<MorpheusHost> StartAsync(string[] args = null)
    {
        var host = new MorpheusHost();
        // Port 0 lets the operating system pick a free port; the chosen one is read back through
        // mongo.Port for the connection strings.
        host.mongo.Start(0);
        // Both servers must be running before seeding and before their BaseUrl values are put into
        // configuration.
        host.Services = await AltevoServer.StartAsync();
        host.DataService = await DataServiceServer.StartAsync();
        // Seeding happens before the app is built, so the organization and tenant exist once
        // hosted services and consumers start.
        await host.SeedServicesAsync();

        var builder = WebApplication.CreateBuilder(args ?? Array.Empty<string>());
        // Port 0 again; the real address is read later from App.Urls.
        builder.WebHost.UseUrls("http://127.0.0.1:0");
        // One services base URL is the sign-in authority and the base of the subject,
        // identity-manager and identity-provider clients; both MongoDB connection sections name
        // the same database, so tenant and master data share it.
        builder.Configuration.AddInMemoryCollection(new Dictionary<string, string>
        {
            ["SsoAuth:Authority"] = host.Services.BaseUrl,
            ["SsoAuth:ClientId"] = "morpheus-example",
            ["SsoAuth:ClientSecret"] = "example-secret",
            ["SubjectManagerClientOptions:BaseUrl"] = host.Services.BaseUrl,
            ["IdentityManagerClientOptions:BaseUrl"] = host.Services.BaseUrl,
            ["IdentityProviderClientOptions:BaseUrl"] = host.Services.BaseUrl,
            ["DataServiceClientOptions:BaseUrl"] = host.DataService.BaseUrl,
            ["MongoDbConnectionOptions:ConnectionString"] = $"mongodb://127.0.0.1:{host.mongo.Port}",
            ["MongoDbConnectionOptions:DatabaseName"] = "morpheus",
            ["MasterConnectionOptions:ConnectionString"] = $"mongodb://127.0.0.1:{host.mongo.Port}",
            ["MasterConnectionOptions:DatabaseName"] = "morpheus",
            ["Morpheus:ApplicationCode"] = "DMS",
            ["Morpheus:AgentCode"] = "MORPHEUS-EXAMPLE",
            ["Morpheus:DataAgentId"] = "0d5c7a1e-2b3f-4c8d-9e0f-1a2b3c4d5e6f",
            ["Morpheus:DataSourceId"] = DataSourceId.ToString(),
            ["Morpheus:SubscribedModelIds:0"] = "48a72196-22fb-489a-9c99-8a2531dd73c4",
        });
        Configure(builder.Services, builder.Configuration);
        host.App = builder.Build();
        // Starting the app also starts the hosted services, including
        // IntegrationBackgroundService.
        await host.App.StartAsync();
        return host;
    }

    private static void Configure(IServiceCollection services, IConfiguration configuration)
    {
        // Platform: runtime context, tenants on MongoDB, CQRS, mapping, token providers.
        services.AddMemoryCache();
        // Binds the sign-in options that ClientTokenProvider reads for its client credentials.
        services.Configure<SsoAuthOptions>(configuration.GetSection(SsoAuthOptions.DefaultSectionName));
        services.AddRuntimeContexts().AddRuntimeContextScope();
        services.AddMultitenancyCore();
        services.AddDefaultTenantDbContext(configuration.GetSection("MongoDbConnectionOptions"));
        services.AddRepoFactory();
        services.AddMongoDbAudit();
        services.AddTransient<IQueryHandlerProvider, QueryHandlerProvider>().AddTransient<IQueryProcessor, QueryProcessor>();
        services.AddTransient<ICommandHandlerProvider, CommandHandlerProvider>().AddTransient<ICommandProcessor, CommandProcessor>();
        services.AddAutoMapper(cfg => { }, typeof(StartupMorpheusCore), typeof(StartupMorpheusSequenceNumbers), typeof(StartupMorpheusIntegration));
        services.AddScoped<ClientTokenProvider>();
        // Forwards the interface to the scoped ClientTokenProvider, so within one scope both
        // resolve to the same instance.
        services.AddScoped<IConnectorTokenProvider>(sp => sp.GetRequiredService<ClientTokenProvider>());

        // The Morpheus registrations.
        services.AddMorpheusCore(configuration);
        // The section name must match the Morpheus: keys put into configuration in StartAsync.
        services.AddMorpheusCoreOptions<HostOptions>("Morpheus");
        services.AddMorpheusLookupMongoDb<HostOptions>(configuration);
        services.AddMorpheusSequenceNumbersMongoDb<HostOptions>(configuration);
        // A static call, made before the container is built, naming WordCountJob as queue payload
        // type; JobFacade.CountWordsAsync casts queued data to it.
        StartupMorpheusIntegration.AddMorpheusIntegrationMongoDbProcessQueueDataType<WordCountJob>();
        // The transformation definitions come from this assembly under the given resource path,
        // with the same Morpheus section.
        services.AddMorpheusDataIntegration<HostOptions>(configuration,
            new List<(Assembly, string)> { (typeof(MorpheusHost).Assembly, "Transformations/documents.json") }, "Morpheus");
        services.AddMorpheusIntegrationDocument<DocumentFacade, DocumentClient>();
        services.AddMorpheusProcessQueueIntegrationMongoDb<JobFacade, HostOptions>(configuration);

        // What the Add methods leave to the host.
        services.AddSingleton<LookupServiceCacheProvider>();
        services.AddTransient<ILookupService, LookupService>();
        services.AddTransient<ILookupFacade, LookupFacade<HostOptions>>();
        services.AddTransient<IIntegrationQueueFacade, IntegrationQueueFacade<HostOptions>>();
        services.AddTransient<IIntegrationProcessService, IntegrationProcessService>();
        // Runs queued jobs after App.StartAsync; Program waits for its result by polling
        // JobFacade.Counts.
        services.AddHostedService<IntegrationBackgroundService>();

        // The bus: the data-record consumers and the queue-status consumer on one endpoint.
        services.AddMessaging(x =>
        {
            // Registering the consumers with the container is separate from attaching them to the
            // receive endpoint below.
            x.AddConsumer<DataIntegrationDataRecordCreatedEventConsumer>();
            x.AddConsumer<DataIntegrationDataRecordUpdatedEventConsumer>();
            x.AddConsumer<DataIntegrationDataRecordDeletedEventConsumer>();
            x.AddConsumer<EnqueueDataStatusChangedEventConsumer>();
            x.UsingInMemory((context, cfg) =>
            {
                cfg.ConfigureJsonSerializer();
                // The filter applies to every message this bus sends.
                cfg.ConfigureSend(s => s.UseFilter(new RuntimeContextSendFilter()));
                // Order matters: the service scope is created first, UseIdentity then reads the
                // identity header, and TenantConsumeFilter needs both; without the scope its
                // TryGetPayload finds nothing and no tenant is set.
                cfg.UseServiceScope(context);
                cfg.UseIdentity();
                cfg.UseFilter(new TenantConsumeFilter());
                // All four consumers share this one queue.
                cfg.ReceiveEndpoint("morpheus-data-integration", ep =>
                {
                    ep.AddMorpheusDataIntegrationConsumers(context);
                    ep.Consumer<EnqueueDataStatusChangedEventConsumer>(context);
                });
            });
        });
    }

    /// <summary>The space owner's organization and its tenant, as the identity services would hold them.</summary>
    private async Task SeedServicesAsync()
    {
        // The bearer value is a fixed string; any non-success reply makes EnsureSuccessStatusCode
        // throw, so a failed seed stops StartAsync, and the organization is posted before the
        // tenant with isTenantOwner and spaceOwnerTenantId tying it to TenantId.
        using var http = new HttpClient { BaseAddress = new Uri(Services.BaseUrl) };
        http.DefaultRequestHeaders.Authorization = new("Bearer", "seed");
        (await http.PostAsJsonAsync("api/v1/Organizations", new
        {
            id = OrganizationId, code = OrganizationCode, name = "Organizace Jedna s.r.o.", isTenantOwner = true, spaceOwnerTenantId = TenantId
        })).EnsureSuccessStatusCode();
        (await http.PostAsJsonAsync("api/v1/Tenants", new { id = TenantId, name = "Tenant One" })).EnsureSuccessStatusCode();
    }

    /// <summary>Runs the action as this service in the space owner's tenant and organization.</summary>
    public Task<T> AsOwnerAsync<T>(Func<IServiceProvider, Task<T>> action) =>
        App.Services.RunAsService<T>(async (scope, ct) => await action(scope.ScopeProvider), TenantId, OrganizationId, OrganizationCode, null, default);

    /// <summary>Publishes a data-record event as the data service does, signed for the tenant.</summary>
    public Task PublishAsync(DataRecordEvent recordEvent)
    {
        // A client principal named data-service in TenantId, acting as the sender of the event.
        var principal = ALTEVO.Core.Identity.ClaimsPrincipalBuilder.CreateClientPrincipal("data-service", TenantId).Build();
        // The cast to object makes MassTransit publish by the event's runtime type, such as
        // DataRecordCreatedEvent, not the DataRecordEvent base; the identity header lets
        // UseIdentity and TenantConsumeFilter set the tenant on the consuming side.
        return App.Services.GetRequiredService<IBus>().Publish((object)recordEvent, c => c.Headers.SetIdentity(principal));
    }

    public async ValueTask DisposeAsync()
    {
        // The app is stopped first so consumers and the background service finish before the
        // servers they call go away; App is null if StartAsync failed before Build.
        if (App != null) { await App.StopAsync(); await App.DisposeAsync(); }
        await DataService.DisposeAsync();
        await Services.DisposeAsync();
        // MongoDB goes last because the app and its stores use it until they stop.
        mongo.Stop();
    }
}
