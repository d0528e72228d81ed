/*
 * Runs the identity provider client's tenant, client, message broker and user calls against a
 * local test server, started fresh for each test through xUnit's IAsyncLifetime hooks. The client
 * gets its token from IdentityProviderClientTokenProvider, which signs in at the same server using
 * the SSO options, so a test can count sign-ins in IssuedTokens. A lookup that passes
 * acceptNotFound: true expects null for a missing record, while acceptNotFound: false expects the
 * record to be there.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.Connector;
using ALTEVO.IdentityProvider.Connector.Options;
using ALTEVO.IdentityProvider.Contracts;
using ALTEVO.IdentityProvider.Contracts.Client;
using ALTEVO.IdentityProvider.Contracts.Filters;
using ALTEVO.IdentityProvider.Contracts.Tenant;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Xunit;

namespace ALTEVOIdentityProviderConnector.Tests;

/// <summary>The 009 client's jobs against the services stand-in, signed in through its token endpoint.</summary>
public class IdentityProviderClientTests : IAsyncLifetime
{
    private AltevoServer server;
    private IdentityProviderClient client;

    /// <summary>
    /// xUnit makes a new class instance for each test and runs this first, so every test works on a
    /// server of its own and sees only the records it creates.
    /// </summary>
    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        // Authority is the server's own base URL, so token requests go to the same test server
        // that serves the API calls.
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "test-client", ClientSecret = "test-secret" });
        client = new IdentityProviderClient(new IdentityProviderClientOptions { BaseUrl = server.BaseUrl },
            NullLogger<IdentityProviderClient>.Instance, new IdentityProviderClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());
    }

    /// <summary>
    /// Runs after each test and shuts down that test's server.
    /// </summary>
    public async Task DisposeAsync() => await server.DisposeAsync();

    [Fact]
    public async Task Tenant_is_created_read_updated_listed_and_deleted()
    {
        var created = await client.Tenants.CreateTenantAsync(new TenantModelCreate2 { Name = "Alfa", Organizations = new List<OrganizationModel> { new() { Code = "12345678|CZ", Name = "Alfa s.r.o." } } });
        Assert.False(string.IsNullOrEmpty(created.Id));
        // The create call needed a token, and exactly one was issued for it.
        Assert.Single(server.IssuedTokens);

        var read = await client.Tenants.GetTenantByIdAsync(created.Id);
        Assert.Equal("Alfa", read.Name);
        Assert.Equal("12345678|CZ", read.Organizations.Single().Code);

        read.Name = "Beta";
        // The model read back is sent again with only Name changed; the page with offset 0 and
        // limit 10 must then hold that one tenant under its new name.
        await client.Tenants.UpdateTenantAsync(created.Id, read);
        var page = await client.Tenants.GetTenantsAsync(new PagingFilter { Offset = 0, Limit = 10 });
        Assert.Equal("Beta", Assert.Single(page.Items).Name);

        Assert.True(await client.Tenants.DeleteTenantAsync(created.Id));
        // After the delete, a read of the removed id with acceptNotFound: true must give null.
        Assert.Null(await client.Tenants.GetTenantByIdAsync(created.Id, acceptNotFound: true));
    }

    [Fact]
    public async Task Child_tenants_are_found_by_id()
    {
        var alfa = await client.Tenants.CreateTenantAsync(new TenantModelCreate2 { Name = "Alfa" });
        await client.Tenants.CreateTenantAsync(new TenantModelCreate2 { Name = "Beta" });
        // Filtering by Alfa's Id yields exactly one item, Alfa, although Beta exists too.
        var page = await client.GetChildTenants2Async(new TenantFilter { Id = alfa.Id }, false);
        Assert.Equal("Alfa", Assert.Single(page.Items).Name);
    }

    [Fact]
    public async Task Owner_check_answers_owned_unknown_and_fails_when_refused()
    {
        await client.Tenants.CreateTenantAsync(new TenantModelCreate2 { Name = "Alfa", Organizations = new List<OrganizationModel> { new() { Code = "12345678|CZ", Name = "Alfa s.r.o." } } });
        // The code uses the combined number|country form given to Alfa's organization; a code that
        // no tenant owns answers false rather than failing.
        Assert.True(await client.Tenants.CheckTenantOwnerOrganizationAsync("12345678|CZ"));
        Assert.False(await client.Tenants.CheckTenantOwnerOrganizationAsync("87654321|CZ"));
        // Same server, but null is passed as the token provider; the refused check must surface as
        // HttpRequestException rather than as a false answer.
        var unsigned = new IdentityProviderClient(new IdentityProviderClientOptions { BaseUrl = server.BaseUrl },
            NullLogger<IdentityProviderClient>.Instance, null, Array.Empty<IRequestHeaderProvider>());
        await Assert.ThrowsAsync<HttpRequestException>(() => unsigned.Tenants.CheckTenantOwnerOrganizationAsync("12345678|CZ"));
    }

    [Fact]
    public async Task Api_client_is_created_and_found_by_its_client_id()
    {
        await client.Clients.CreateClientAsync(new ClientModelCreate { ClientId = "erp", ClientName = "ERP" });
        // With acceptNotFound: false the existing client must be found; an unknown client id with
        // acceptNotFound: true gives null.
        var found = await client.Clients.GetClientAsync("erp", acceptNotFound: false);
        Assert.Equal("ERP", found.ClientName);
        Assert.Null(await client.Clients.GetClientAsync("client-2", acceptNotFound: true));
    }

    [Fact]
    public async Task Message_broker_user_is_created_read_and_deleted()
    {
        await client.MessageBroker.CreateUserAsync("agent-1");
        Assert.NotNull(await client.MessageBroker.GetUserByUserName("agent-1"));
        // Deletion reports true for a user that existed, and a later lookup with acceptNotFound:
        // true returns null.
        Assert.True(await client.MessageBroker.DeleteUserAsync("agent-1"));
        Assert.Null(await client.MessageBroker.GetUserByUserName("agent-1", acceptNotFound: true));
    }

    [Fact]
    public async Task Users_are_listed_by_filter()
    {
        // No user has this e-mail, so Items must be an empty collection; Assert.Empty also fails
        // on null.
        var users = await client.Users.GetUsersAsync(new UserFilter { Email = "nobody@example.test" }, new PagingFilter());
        Assert.Empty(users.Items);
    }
}
