// Example host of the Identity-Provider client (009) as a service registers it (050's
// AddIdentityProviderClient): it signs in at the token endpoint and calls the tenant, API-client,
// message-broker and user jobs. Base URL of the services: first argument, else the stand-in
// (stubs/AltevoServices) is started here on 127.0.0.1.
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.AspNetCore.Extensions;
using ALTEVO.IdentityProvider.Connector;
using ALTEVO.IdentityProvider.Contracts.Client;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using AltevoServices;
using Microsoft.Extensions.DependencyInjection;

// With no arguments a local AltevoServer is started and disposed when the program ends; with an
// argument stand_in is null, which await using accepts and simply skips.
await using var stand_in = args.Length == 0 ? await AltevoServer.StartAsync() : null;
// Both choices test args.Length the same way, so stand_in.BaseUrl is read only when the server was
// started.
string baseUrl = args.Length > 0 ? args[0] : stand_in.BaseUrl;

var services = new ServiceCollection().AddLogging();
// The one base URL serves as the sign-in authority for the client credentials and, below, as the
// client's service address.
services.Configure<SsoAuthOptions>(o => { o.Authority = baseUrl; o.ClientId = "example-service"; o.ClientSecret = "example-secret"; });
// Registered with a factory that returns null, so resolving ITenantContext succeeds but yields no
// tenant.
services.AddSingleton<ITenantContext>(_ => null);
services.AddIdentityProviderClient(o => o.BaseUrl = baseUrl);
using var provider = services.BuildServiceProvider();
// The client is taken from a new scope rather than the root provider, and that scope stays open
// for the rest of the program.
var client = provider.CreateScope().ServiceProvider.GetRequiredService<IIdentityProviderClient>();

// The returned tenant carries the Id the server assigned; it is renamed, listed and finally
// deleted by that Id.
var tenant = await client.Tenants.CreateTenantAsync(new TenantModelCreate2 { Name = "Alfa", Organizations = new List<OrganizationModel> { new() { Code = "12345678|CZ", Name = "Alfa s.r.o." } } });
Console.WriteLine($"tenant created: {tenant.Id} {tenant.Name}");
tenant.Name = "Alfa Group";
await client.Tenants.UpdateTenantAsync(tenant.Id, tenant);
// Only the first page, at most 10 tenants, is printed; a tenant without organizations prints an
// empty code because of the ?. chain.
foreach (var t in (await client.Tenants.GetTenantsAsync(new PagingFilter { Limit = 10 })).Items)
    Console.WriteLine($"tenant listed: {t.Id} {t.Name} ({t.Organizations?.FirstOrDefault()?.Code})");

await client.Clients.CreateClientAsync(new ClientModelCreate { ClientId = "erp", ClientName = "ERP" });
// Reads back by the ClientId just created, so the printed name comes from the server, not from the
// request object.
Console.WriteLine($"API client created: {(await client.Clients.GetClientAsync("erp", acceptNotFound: false)).ClientName}");
await client.MessageBroker.CreateUserAsync("agent-1");
Console.WriteLine($"broker user agent-1 found: {await client.MessageBroker.GetUserByUserName("agent-1") != null}");
// Counts only the items on the returned page; PagingFilter is left at its defaults.
Console.WriteLine($"users named Jana: {(await client.Users.GetUsersAsync(new UserFilter { FirstName = "Jana" }, new PagingFilter())).Items.Count}");
Console.WriteLine($"tenant deleted: {await client.Tenants.DeleteTenantAsync(tenant.Id)}");
