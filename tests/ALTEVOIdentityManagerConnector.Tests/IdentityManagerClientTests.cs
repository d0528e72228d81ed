/*
 * Tests IdentityManagerClient calls against a server that is started for each test. The areas
 * covered are roles by code, role assignment and role checks, organizations, licenses,
 * roles-definition versions, right-object authorization, and tenant request item status.
 * Organizations and tenant requests are first written straight to the server by SeedAsync. When a
 * check refuses, the Authorization calls throw ApiException, while IsInRole returns a result with
 * AccessGranted false.
 */
using System.Net.Http.Json;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Localization;
using ALTEVO.Core.Multitenancy.Contracts;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Pathoschild.Http.Client;
using Xunit;

namespace ALTEVOIdentityManagerConnector.Tests;

/// <summary>The 004 client's jobs against the services stand-in.</summary>
public class IdentityManagerClientTests : IAsyncLifetime
{
    private AltevoServer server;
    private IdentityManagerClient client;

    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "test-client", ClientSecret = "test-secret" });
        client = new IdentityManagerClient(new IdentityManagerClientOptions { BaseUrl = server.BaseUrl },
            NullLogger<IdentityManagerClient>.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());
    }

    public async Task DisposeAsync() => await server.DisposeAsync();

    /// <summary>The service's own data (organizations are made by the service itself, not through the client).</summary>
    private async Task SeedAsync(string resource, object item)
    {
        // A fresh HttpClient per seed keeps seeding apart from the client under test and its token
        // provider, so the seed needs its own Bearer header.
        using var http = new HttpClient { BaseAddress = new Uri(server.BaseUrl) };
        http.DefaultRequestHeaders.Authorization = new("Bearer", "seed");
        (await http.PostAsJsonAsync("api/v1/" + resource, item)).EnsureSuccessStatusCode();
    }

    [Fact]
    public async Task Role_is_created_and_read_by_code()
    {
        var role = await client.CreateRoleAsync(new RoleModelCreate { Code = "Accountant", Name = new LocalizedValue<string>(("en-US", "Accountant")) });
        // acceptNotFound: false expects the role to exist. The next call passes true, so the
        // unknown Auditor-1 yields null instead of an error.
        var read = await client.Roles.GetRoleByCodeAsync("Accountant", acceptNotFound: false, DataAccessLevel.ViewAll);
        Assert.Equal(role.Id, read.Id);
        Assert.Null(await client.Roles.GetRoleByCodeAsync("Auditor-1", acceptNotFound: true, DataAccessLevel.ViewAll));
    }

    [Fact]
    public async Task Role_assignment_decides_the_role_checks()
    {
        // Before any assignment, IsInRole reports AccessGranted false while AuthorizeByRole throws
        // ApiException. The two calls refuse in different ways.
        Assert.False((await client.Authorization.IsInRole("Accountant")).AccessGranted);
        await Assert.ThrowsAsync<ApiException>(() => client.Authorization.AuthorizeByRole("Accountant"));

        // After Accountant is assigned to an account, both role checks below grant access.
        await client.CreateAccountRoleAsync(new AccountRoleModelCreate { AccountId = "acc-1", RoleId = "role-1", RoleCode = "Accountant" });
        Assert.True((await client.Authorization.IsInRole("Accountant")).AccessGranted);
        Assert.True((await client.Authorization.AuthorizeByRole("Accountant")).AccessGranted);
    }

    [Fact]
    public async Task Organizations_are_read_by_id_code_and_page()
    {
        await SeedAsync("Organizations", new OrganizationModel { Id = "org-1", Code = "ALFA", Name = "Alfa" });
        Assert.Equal("Alfa", (await client.GetOrganizationAsync("org-1", default)).Name);
        Assert.Equal("org-1", (await client.GetOrganizationByCodeAsync("ALFA", default)).Id);
        // With one seeded organization and Limit 5, the page holds a single item.
        Assert.Single((await client.GetOrganizationsAsync(new PagingFilter { Limit = 5 }, default)).Items);
    }

    [Fact]
    public async Task License_is_created_read_updated_and_revoked()
    {
        // Only ValidFrom is set here. ValidTo is added later by the update and read back from the
        // returned model.
        var license = await client.Licenses.CreateAsync(new LicenseModelCreate { Code = "LIC-1", ValidFrom = new DateTime(2026, 1, 1) });
        Assert.Equal("LIC-1", (await client.Licenses.GetByIdAsync(license.Id)).Code);
        var updated = await client.Licenses.UpdateLicenseAsync(license.Id, new LicenseModelUpdate { ValidTo = new DateTime(2026, 12, 31) });
        Assert.Equal(new DateTime(2026, 12, 31), updated.ValidTo);
        Assert.True(await client.Licenses.RevokeAsync(license.Id));
    }

    [Fact]
    public async Task Roles_definition_import_makes_its_version_current()
    {
        // Version 1.4 of feature core is unknown before the import. After it, 1.4 is current while
        // 1.5 still is not.
        Assert.False(await client.CheckRolesDefinitionAsync("FENIX", "core", "1.4"));
        await client.ImportRolesDefinitionAsync(new ApplicationRolesDefinition { ApplicationCode = "FENIX", FeatureCode = "core", Version = "1.4", Roles = new List<ApplicationRole>() });
        Assert.True(await client.CheckRolesDefinitionAsync("FENIX", "core", "1.4"));
        Assert.False(await client.CheckRolesDefinitionAsync("FENIX", "core", "1.5"));
    }

    [Fact]
    public async Task Right_object_authorization_follows_imported_role_authorizations()
    {
        await client.ImportRoleAuthorizationDefinitionAsync(new ApplicationRoleAuthorizationDefinition
        {
            ApplicationCode = "FENIX", Version = "1",
            Authorizations = { new ApplicationRoleAuthorizationModel { RoleCode = "Accountant", Rights = new List<ApplicationRoleAuthorizationItemModel> { new() { Code = "Invoices", Permissions = new[] { Permission.Read } } } } }
        });
        // After the import Accountant holds Read on Invoices, and that check grants access.
        // Payroll has no grant, so the same call throws ApiException.
        Assert.True((await client.Authorization.Authorize("FENIX", "Invoices", Permission.Read)).AccessGranted);
        await Assert.ThrowsAsync<ApiException>(() => client.Authorization.Authorize("FENIX", "Payroll", Permission.Read));
    }

    [Fact]
    public async Task Tenant_request_plan_item_status_is_reported()
    {
        // The request has to exist on the server before an item status can be reported for it.
        await SeedAsync("TenantRequests", new TenantRequestModel { Id = "req-1" });
        // success: true reports CreateDb as done, and the call returns true. The request can still
        // be read afterwards with acceptNotFound false.
        Assert.True(await client.TenantRequests.UpdateItemExecuteStatusAsync("req-1", "CreateDb", success: true));
        Assert.NotNull(await client.TenantRequests.GetByIdAsync("req-1", acceptNotFound: false));
    }
}
