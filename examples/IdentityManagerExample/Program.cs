// Example service host of the Identity-Manager extensions (048 with 066's client registration and
// 074's right-object authorization and health checks): an ASP.NET Core API on 127.0.0.1 whose
// actions carry [RightObjectAuthorize]; the sign-in authority is stubs/SsoAuthority, the Identity
// Manager API is the stand-in stubs/AltevoServices. It imports its built-in roles and role
// authorizations (embedded roles.json, role-authorizations.json) into the Identity Manager through 048's
// metadata handler, then calls one granted and one refused action with a client token and reads
// /health/ready.
using System.Net.Http.Headers;
using System.Net.Http.Json;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Localization;
using ALTEVO.IdentityManager.AspNetCore.Authorization;
using ALTEVO.IdentityManager.AspNetCore.Extensions;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.Core.MetadataExchange;
using ALTEVO.IdentityManager.AspNetCore.Extensions.Services;
using AltevoServices;
using MassTransit;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.AspNetCore.Mvc;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;

await using var idm = await AltevoServer.StartAsync();
var sso = new SsoAuthority.SsoAuthorityServer(SsoAuthority.SsoData.Load(Path.Combine(AppContext.BaseDirectory, "sso-data.json")));
sso.Start(0);

var builder = WebApplication.CreateBuilder(args);
builder.WebHost.UseUrls("http://127.0.0.1:0");
builder.Configuration.AddInMemoryCollection(new Dictionary<string, string>
{
    ["SsoAuth:Authority"] = sso.Authority, ["SsoAuth:RequireHttpsMetadata"] = "false",
    ["SsoAuth:ClientId"] = "example-api", ["SsoAuth:ClientSecret"] = "example-secret",
    ["IdentityManagerClientOptions:BaseUrl"] = idm.BaseUrl,
    ["AuthorizationServiceOptions:ApplicationCode"] = "FENIX", ["AuthorizationServiceOptions:BaseUrl"] = idm.BaseUrl,
    ["AuthorizationServiceOptions:ServiceRoleStrictMode"] = "Exception",
    ["Logging:LogLevel:Default"] = "Warning",
});
builder.Services.AddControllers().AddApplicationPart(typeof(InvoicesController).Assembly);
builder.Services.AddHttpContextAccessor();
builder.Services.AddMassTransit(x => x.UsingInMemory((context, cfg) => cfg.ConfigureEndpoints(context)));
// the service calls the Identity Manager with its own client token (066 forwards the caller's token unless one is registered)
builder.Services.AddScoped<IConnectorTokenProvider>(sp => new ClientTokenProvider(sp.GetRequiredService<IOptions<SsoAuthOptions>>(), null));
builder.Services.AddIdentityManager(builder.Configuration)
    .SetApplicationName(new LocalizedValue<string>(("cs-CZ", "Fenix"), ("en-US", "Fenix")))
    .SetBuiltInRoles(typeof(InvoicesController).Assembly, "roles.json")
    .SetBuiltInRoleAuthorizations(typeof(InvoicesController).Assembly, "role-authorizations.json");

var app = builder.Build();
app.UseAuthentication();
app.UseIdentityManager();
app.MapControllers();
app.MapPlatformHealthChecks();
await app.StartAsync();
string url = app.Urls.First();
Console.WriteLine($"Service on {url}, sign-in authority on {sso.Authority}, Identity Manager stand-in on {idm.BaseUrl}");

// the metadata import the metadata exchange asks for: built-in roles and role authorizations
var importer = app.Services.GetServices<IMetadataAcceptHandler>().OfType<IdmMetadataAcceptHandler>().Single();
await importer.ImportAuthorizationMetadataAsync(CancellationToken.None);
var ssoOptions = Options.Create(new SsoAuthOptions { Authority = sso.Authority, ClientId = "example-api", ClientSecret = "example-secret" });
var idmClient = new IdentityManagerClient(new IdentityManagerClientOptions { BaseUrl = idm.BaseUrl }, NullLogger<IdentityManagerClient>.Instance,
    new ClientTokenProvider(ssoOptions, null), Array.Empty<IRequestHeaderProvider>());
Console.WriteLine($"role authorizations version 1 current: {await idmClient.CheckRoleAuthorizationDefinitionAsync("FENIX", null, "1")}");

using var http = new HttpClient { BaseAddress = new Uri(url) };
var tokenResponse = await http.PostAsync(sso.Authority + "/connect/token", new FormUrlEncodedContent(new Dictionary<string, string>
    { ["grant_type"] = "client_credentials", ["client_id"] = "example-api", ["client_secret"] = "example-secret" }));
var token = (await tokenResponse.Content.ReadFromJsonAsync<Dictionary<string, object>>())["access_token"].ToString();
http.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", token);

Console.WriteLine($"GET api/invoices (Invoices, Read granted): {(int)(await http.GetAsync("api/invoices")).StatusCode}");
Console.WriteLine($"GET api/payroll (Payroll, Read not granted): {(int)(await http.GetAsync("api/payroll")).StatusCode}");
var ready = await http.GetAsync("health/ready");
Console.WriteLine($"GET health/ready: {(int)ready.StatusCode} {await ready.Content.ReadAsStringAsync()}");

await app.StopAsync();
sso.Stop();

[ApiController]
public class InvoicesController : ControllerBase
{
    [HttpGet("api/invoices")]
    [RightObjectAuthorize("FENIX", "Invoices", Permission.Read)]
    public string[] Invoices() => new[] { "2026-001", "2026-002" };

    [HttpGet("api/payroll")]
    [RightObjectAuthorize("FENIX", "Payroll", Permission.Read)]
    public string[] Payroll() => new[] { "01/2026" };
}
