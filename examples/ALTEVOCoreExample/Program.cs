// Does the part of a service host that the ALTEVO core libraries expect: registers their extensions
// in an ASP.NET Core app on 127.0.0.1, then calls it as a client would. The MongoDB server and the
// sign-in authority are the stand-ins of stubs/, started here on free ports.
using System.Net.Http.Headers;
using System.Net.Http.Json;
using ALTEVO.Core.ApiController.Extensions;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Extensions;
using ALTEVO.Core.Messaging.Extensions;
using ALTEVO.Core.Multitenancy;
using ALTEVO.Core.Multitenancy.Extensions;
using ALTEVO.Core.Multitenancy.MongoDb.Extensions;
using ALTEVO.Core.Persistence;
using ALTEVO.Core.Persistence.MongoDb;
using ALTEVO.Core.Processing;
using ALTEVO.Core.Telemetry.Client.Logger;
using ALTEVOCoreExample;
using MassTransit;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.AspNetCore.SignalR.Client;
using SignalRAuth = ALTEVO.Core.ApiController.SignalR.Extensions.ServiceCollectionExtensions;

// Port 0 lets the server pick a free port, read back afterwards through Port.
var mongo = new MongoServer.InMemoryMongoServer();
mongo.Start(0);
var sso = new SsoAuthority.SsoAuthorityServer(SsoAuthority.SsoData.Load(Path.Combine(AppContext.BaseDirectory, "sso-data.json")));
sso.Start(0);

var builder = WebApplication.CreateBuilder(args);
// Port 0 again, so the real address is only known from app.Urls after StartAsync.
builder.WebHost.UseUrls("http://127.0.0.1:0");
// Both connection strings point at the same MongoDB server; only the master database has a fixed
// name.
builder.Configuration.AddInMemoryCollection(new Dictionary<string, string>
{
    ["SsoAuth:Authority"] = sso.Authority, ["SsoAuth:RequireHttpsMetadata"] = "false",
    ["SsoAuth:ClientId"] = "example-api", ["SsoAuth:ClientSecret"] = "example-secret",
    ["MongoDbConnectionOptions:ConnectionString"] = $"mongodb://127.0.0.1:{mongo.Port}",
    ["MasterConnectionOptions:ConnectionString"] = $"mongodb://127.0.0.1:{mongo.Port}",
    ["MasterConnectionOptions:DatabaseName"] = "example-master",
    ["Telemetry:ServiceName"] = "altevo-example",
    ["Logging:LogLevel:Default"] = "Warning", ["Logging:LogLevel:ALTEVOCoreExample"] = "Information",
});
builder.Host.AddTelemetryLogger();
var services = builder.Services;
services.AddControllers().AddApplicationPart(typeof(OrdersController).Assembly);
services.AddSignalR();
services.AddHttpContextAccessor().AddMemoryCache();
services.Configure<ALTEVO.Core.Identity.Options.SsoAuthOptions>(builder.Configuration.GetSection("SsoAuth"));
services.AddRuntimeContexts();
// The path listed here must stay equal to the one MapHub uses and the client connects to, or the
// hub's token is not taken.
SignalRAuth.AddPlatformAuthentication(services, builder.Configuration, new[] { "/hubs/orders" });
services.AddPlatformAuthorization().AddClaimTransformation();
services.AddMultitenancyCore();
services.AddDefaultTenantDbContext(builder.Configuration.GetSection("MongoDbConnectionOptions"));
services.AddRepoFactory();
// Supplies the IDbScopeSelector that the List action uses to pick a tenant-level repository.
services.AddHybridRepositoryAccessor<IRepository<Order, string>, MongoRepository<Order, string>>();
services.AddHybridMongoDbMigration().AddTenantDataSeedMigration<SeedCatalog>();
services.AddScoped<ICommandHandlerProvider, CommandHandlerProvider>().AddScoped<ICommandProcessor, CommandProcessor>();
// The pair PlaceOrder and string must match the type arguments the controller passes to
// ProcessAsync.
services.AddScoped<ICommandHandler<PlaceOrder, string>, PlaceOrderHandler>();
services.AddMessaging(x =>
{
    // With ConfigureEndpoints, MassTransit's default naming drops the Consumer suffix, giving the
    // "OrderPlaced" queue the handler sends to.
    x.AddConsumer<OrderPlacedConsumer>();
    x.UsingInMemory((context, cfg) =>
    {
        cfg.ConfigureSend(s => s.UseFilter(new ALTEVO.Core.Messaging.Filters.RuntimeContextSendFilter()));
        cfg.UseServiceScope(context);
        cfg.UseIdentity();
        cfg.ConfigureEndpoints(context);
    });
});

var app = builder.Build();
// Authentication runs first so the tenant middleware below can read the user's claims.
app.UseAuthentication();
app.UsePlatformIdentityContexts();
// Runs before UseAuthorization and the endpoints, so the tenant and its migrated database are
// ready for any handler; requests without a tenant claim skip both steps.
app.Use(async (context, next) =>
{
    // The host resolves the tenant: here from the caller's tenant claim.
    var tenantId = context.User.FindFirst(KnownClaimTypes.TenantId)?.Value;
    if (tenantId != null)
    {
        // The tenant's id serves as both arguments of TenantInfo.
        context.RequestServices.GetRequiredService<ITenantContextHolder>().TenantContext = new TenantContext { Tenant = new TenantInfo(tenantId, tenantId) };
        // Each tenant's database is migrated once per process, when the tenant is first met.
        await context.RequestServices.GetRequiredService<ALTEVO.Core.Multitenancy.Persistence.Migrations.ITenantDbMigrationProcessor>().ExecuteTenantMigrationsAsync(
            context.RequestServices, context.RequestServices.GetRequiredService<ALTEVO.Core.Multitenancy.MongoDb.ITenantDbContext>(), context.User, context.RequestAborted);
    }
    // Called in every case, so requests without a tenant still reach authorization.
    await next();
});
app.UseAuthorization();
app.MapControllers();
app.MapHub<OrdersHub>("/hubs/orders");
// StartAsync returns once the app is listening, so the client code below runs in the same process.
await app.StartAsync();
var url = app.Urls.First();
Console.WriteLine($"Service on {url}, sign-in authority on {sso.Authority}, MongoDB stand-in on 127.0.0.1:{mongo.Port}");

// The client's part: sign in, place orders, read them back, ask the hub.
using var http = new HttpClient { BaseAddress = new Uri(url) };
// A password grant for alice returns the bearer token that is used for both the API and the hub.
var tokenResponse = await http.PostAsync(sso.Authority + "/connect/token", new FormUrlEncodedContent(new Dictionary<string, string>
{
    ["grant_type"] = "password", ["username"] = "alice", ["password"] = "alice-pw",
    ["client_id"] = "example-api", ["client_secret"] = "example-secret",
}));
var token = (await tokenResponse.Content.ReadFromJsonAsync<Dictionary<string, object>>())["access_token"].ToString();
http.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", token);
// The default organization is ACME; the INITECH request below only swaps this header to show a
// refused organization.
http.DefaultRequestHeaders.Add("X-Organization-Code", "ACME");

// Three orders, but "piano" fails validation, so two messages reach the consumer.
foreach (var item in new[] { "paper", "toner", "piano" })
{
    var placed = await http.PostAsJsonAsync("api/orders", new PlaceOrder(item));
    Console.WriteLine($"POST api/orders {item}: {(int)placed.StatusCode} {await placed.Content.ReadAsStringAsync()}");
}
Console.WriteLine($"GET api/orders: {await http.GetStringAsync("api/orders")}");
var first = await http.GetFromJsonAsync<System.Text.Json.JsonElement>("api/orders/page");
Console.WriteLine($"GET api/orders/page: {first}");
// The cursor of the first page's single order is passed as after to fetch the next order.
Console.WriteLine($"GET api/orders/page after {first.GetProperty("items")[0].GetProperty("cursor")}: {await http.GetStringAsync("api/orders/page?after=" + first.GetProperty("items")[0].GetProperty("cursor"))}");
// The request's own header is used in place of the client's default ACME value.
var foreign = new HttpRequestMessage(HttpMethod.Get, "api/orders") { Headers = { { "X-Organization-Code", "INITECH" } } };
Console.WriteLine($"GET api/orders for an organization not the user's: {(int)(await http.SendAsync(foreign)).StatusCode}");

await using (var hub = new HubConnectionBuilder().WithUrl(url + "/hubs/orders", o => o.AccessTokenProvider = () => Task.FromResult(token)).Build())
{
    await hub.StartAsync();
    Console.WriteLine($"Hub WhoAmI: {await hub.InvokeAsync<string>("WhoAmI")}");
}

// Throws a TimeoutException if two messages are not consumed within ten seconds.
await OrderPlacedConsumer.AllSeen.Task.WaitAsync(TimeSpan.FromSeconds(10));
foreach (var line in OrderPlacedConsumer.Seen) Console.WriteLine($"Message consumed: {line}");

// The app stops before the servers it depends on, so no request reaches a stopped server.
await app.StopAsync();
sso.Stop();
mongo.Stop();
