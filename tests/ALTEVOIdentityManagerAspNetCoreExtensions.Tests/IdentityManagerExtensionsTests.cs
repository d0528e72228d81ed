/*
 * Builds the full AddIdentityManager registration from in-memory configuration and tests what it
 * wires up. That covers the import of built-in roles and role authorizations, tenant creation
 * through a participant unit, and the IDM.AuthorizationService health check. Services sets
 * ServiceRoleStrictMode per test and can leave out the application name to produce the unhealthy
 * case. CreateDatabaseUnit, roles.json and role-authorizations.json are all taken from this test
 * assembly.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Localization;
using ALTEVO.Core.MetadataExchange;
using ALTEVO.IdentityManager.AspNetCore.Extensions;
using ALTEVO.IdentityManager.AspNetCore.Extensions.Services;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.Events;
using ALTEVO.IdentityManager.Contracts.TenantCreation;
using AltevoServices;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Diagnostics.HealthChecks;
using Xunit;

namespace ALTEVOIdentityManagerAspNetCoreExtensions.Tests;

/// <summary>A tenant-creation unit of the application: creates the tenant database, or fails for another item.</summary>
public class CreateDatabaseUnit : ITenantCreationUnit
{
    /// <summary>
    /// The unit accepts only the plan items CreateDb and Broken; any other item code is declined.
    /// </summary>
    public bool IsPlanItemValid(ITenantCreationContext context, TenantRequestExecuteItemEvent e) => e.ItemCode is "CreateDb" or "Broken";
    /// <summary>
    /// Broken throws so that the creation service has a failure to record, while CreateDb completes
    /// at once.
    /// </summary>
    public Task ExecuteAsync(ITenantCreationContext context, TenantRequestExecuteItemEvent e, CancellationToken ct)
        => e.ItemCode == "Broken" ? throw new InvalidOperationException("no database server") : Task.CompletedTask;
    /// <summary>
    /// Compensation is a no-op, so the reported item status is the only trace of the failure.
    /// </summary>
    public Task CompensationAsync(ITenantCreationContext context, TenantRequestExecuteItemEvent e, CancellationToken ct) => Task.CompletedTask;
}

/// <summary>048's registration, metadata import, tenant creation and health check over the services stand-in.</summary>
public class IdentityManagerExtensionsTests : IAsyncLifetime
{
    /// <summary>
    /// Fixed token registered as scoped, so the scoped client resolves without a real sign-in.
    /// </summary>
    private sealed class FixedToken : IConnectorTokenProvider
    {
        public Task<string> GetAccessTokenAsync(CancellationToken ct = default) => Task.FromResult("service-token");
    }

    private AltevoServer server;

    public async Task InitializeAsync() => server = await AltevoServer.StartAsync();

    public async Task DisposeAsync() => await server.DisposeAsync();

    private ServiceProvider Services(string strictMode, bool withApplicationName = true)
    {
        // Keys follow the section:property form, so SsoAuth, IdentityManagerClientOptions and
        // AuthorizationServiceOptions all bind from this one dictionary. strictMode is passed
        // through as text, for example Exception or Warning.
        var config = new ConfigurationBuilder().AddInMemoryCollection(new Dictionary<string, string>
        {
            ["SsoAuth:Authority"] = server.BaseUrl, ["SsoAuth:ClientId"] = "svc", ["SsoAuth:ClientSecret"] = "secret",
            ["IdentityManagerClientOptions:BaseUrl"] = server.BaseUrl,
            ["AuthorizationServiceOptions:ApplicationCode"] = "FENIX", ["AuthorizationServiceOptions:ServiceRoleStrictMode"] = strictMode,
        }).Build();
        var services = new ServiceCollection().AddLogging();
        services.AddScoped<IConnectorTokenProvider, FixedToken>();
        var builder = services.AddIdentityManager(config);
        // Tests that leave the name out exercise the unhealthy health-check case further down.
        if (withApplicationName)
            builder.SetApplicationName(new LocalizedValue<string>(("en-US", "Fenix")));
        builder
            .SetBuiltInRoles(typeof(CreateDatabaseUnit).Assembly, "roles.json")
            .SetBuiltInRoleAuthorizations(typeof(CreateDatabaseUnit).Assembly, "role-authorizations.json")
            .SetTenantCreationParticipant(typeof(CreateDatabaseUnit).Assembly);
        return services.BuildServiceProvider();
    }

    [Fact]
    public async Task Metadata_import_sends_the_built_in_roles_and_role_authorizations()
    {
        using var provider = Services("Exception");
        // Several IMetadataAcceptHandler services may be registered, so the test picks the single
        // IdmMetadataAcceptHandler among them and runs its import directly.
        var importer = provider.GetServices<IMetadataAcceptHandler>().OfType<IdmMetadataAcceptHandler>().Single();
        await importer.ImportAuthorizationMetadataAsync(CancellationToken.None);

        var client = provider.CreateScope().ServiceProvider.GetRequiredService<IIdentityManagerClient>();
        // The import is expected to record version 3 for both the roles and the role-authorization
        // definitions, checked with no feature code.
        Assert.True(await client.CheckRolesDefinitionAsync("FENIX", null, "3"));
        Assert.True(await client.CheckRoleAuthorizationDefinitionAsync("FENIX", null, "3"));
    }

    [Fact]
    public async Task Tenant_creation_runs_the_unit_and_reports_the_item_status()
    {
        using var provider = Services("Exception");
        var scope = provider.CreateScope().ServiceProvider;
        using var http = new HttpClient { BaseAddress = new Uri(server.BaseUrl) };
        // The tenant request is created with a plain HttpClient, so req-1 exists on the server
        // before the creation service reports item statuses against it.
        http.DefaultRequestHeaders.Add("Authorization", "Bearer test");
        (await http.PostAsync("api/v1/TenantRequests", new StringContent("{\"id\":\"req-1\"}", System.Text.Encoding.UTF8, "application/json"))).EnsureSuccessStatusCode();

        var creation = scope.GetRequiredService<TenantCreationService>();
        await creation.ExecuteAsync(new TenantRequestExecuteItemEvent { TenantRequestId = "req-1", ItemCode = "CreateDb", ApplicationCode = "FENIX" }, CancellationToken.None);
        // The Broken item throws inside the unit, yet this call returns normally, so the service
        // handles the failure and reports it instead of passing the exception on.
        await creation.ExecuteAsync(new TenantRequestExecuteItemEvent { TenantRequestId = "req-1", ItemCode = "Broken", ApplicationCode = "FENIX" }, CancellationToken.None);

        // The plan items are read back as raw JSON and matched against the numeric values of
        // Completed and Failed, as the enum is serialized as a number.
        Assert.Contains($"\"Status\":{(int)TenantRequestStatus.Completed}", await http.GetStringAsync("api/v1/TenantRequests/req-1/ExecutionPlan/CreateDb"));
        Assert.Contains($"\"Status\":{(int)TenantRequestStatus.Failed}", await http.GetStringAsync("api/v1/TenantRequests/req-1/ExecutionPlan/Broken"));
    }

    [Theory]
    [InlineData("Exception", HealthStatus.Healthy)]
    [InlineData("Warning", HealthStatus.Degraded)]
    public async Task Authorization_health_follows_the_strict_mode(string strictMode, HealthStatus expected)
    {
        using var provider = Services(strictMode);
        // Only the IDM.AuthorizationService check is run, selected by its registration name, so no
        // other registered check affects the report. Strict mode Exception is expected to give
        // Healthy and Warning to give Degraded.
        var report = await provider.GetRequiredService<HealthCheckService>().CheckHealthAsync(r => r.Name == "IDM.AuthorizationService");
        Assert.Equal(expected, report.Entries["IDM.AuthorizationService"].Status);
    }

    [Fact]
    public async Task Authorization_health_is_unhealthy_while_the_application_name_is_not_set()
    {
        // Without SetApplicationName, the same check reports Unhealthy even in Exception mode.
        using var provider = Services("Exception", withApplicationName: false);
        var report = await provider.GetRequiredService<HealthCheckService>().CheckHealthAsync(r => r.Name == "IDM.AuthorizationService");
        Assert.Equal(HealthStatus.Unhealthy, report.Entries["IDM.AuthorizationService"].Status);
    }
}
