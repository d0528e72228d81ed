/*
 * Tests the identity manager ASP.NET Core pieces. ApiAuthorizationMetadataBuilder turns a
 * controller and its actions into right codes. AddIdentityManagerClient registers an
 * IIdentityManagerClient that can reach the server. The metadata exchange provider imports rights
 * that the client can then find by version. The two tests that need a server build their container
 * through the Services helper, against a server started inside each test.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityManager.AspNetCore.Extensions;
using ALTEVO.IdentityManager.AspNetCore.Services;
using ALTEVO.IdentityManager.Connector;
using AltevoServices;
using Microsoft.AspNetCore.Authorization;
using Microsoft.AspNetCore.Mvc;
using Microsoft.Extensions.DependencyInjection;
using Xunit;

namespace ALTEVOIdentityManagerAspNetCore.Tests;

/// <summary>
/// Sample controller for the rights builder. List and Detail carry HTTP attributes, while Ping is
/// marked AllowAnonymous.
/// </summary>
[Route("api/[controller]")]
public class InvoicesController : ControllerBase
{
    [HttpGet] public string[] List() => Array.Empty<string>();
    [HttpGet("{id}"), Route("{id}")] public string Detail(string id) => id;
    [AllowAnonymous] public string Ping() => "pong";
}

/// <summary>066: the client registration, the API rights metadata and its check-then-import, against the services stand-in.</summary>
public class IdentityManagerAspNetCoreTests
{
    /// <summary>
    /// Token provider that returns a fixed string. It is registered as scoped so the client can
    /// resolve one without a real sign-in.
    /// </summary>
    private sealed class FixedToken : IConnectorTokenProvider
    {
        public Task<string> GetAccessTokenAsync(CancellationToken ct = default) => Task.FromResult("caller-token");
    }

    private static ServiceProvider Services(AltevoServer server)
    {
        var services = new ServiceCollection().AddLogging();
        services.AddScoped<IConnectorTokenProvider, FixedToken>();
        services.AddIdentityManagerClient(o => o.BaseUrl = server.BaseUrl);
        return services.BuildServiceProvider();
    }

    [Fact]
    public void Api_rights_are_one_per_controller_and_action_without_anonymous_ones()
    {
        var definition = new ApiAuthorizationMetadataBuilder("FENIX", "1").AddController(typeof(InvoicesController)).Build();
        // The expected codes are RestAPI-InvoicesController for the controller and one
        // controller-action code each for Detail and List. Ping gets no code because of
        // AllowAnonymous. Both sides are sorted so that the builder's order does not matter.
        Assert.Equal(new[] { "RestAPI-InvoicesController", "RestAPI-InvoicesController-Detail", "RestAPI-InvoicesController-List" },
            definition.Rights.Select(r => r.Code).OrderBy(c => c));
        Assert.Equal("FENIX", definition.ApplicationCode);
    }

    [Fact]
    public async Task Registered_client_reaches_the_identity_manager()
    {
        await using var server = await AltevoServer.StartAsync();
        using var provider = Services(server);
        // The client is resolved from a scope because its token provider is registered as scoped.
        var client = provider.CreateScope().ServiceProvider.GetRequiredService<IIdentityManagerClient>();
        Assert.Empty((await client.Licenses.GetAllAsync(null, new PagingFilter())).Items);
    }

    [Fact]
    public async Task Api_rights_are_imported_once_per_version()
    {
        await using var server = await AltevoServer.StartAsync();
        using var provider = Services(server);
        var scope = provider.CreateScope().ServiceProvider;
        var exchange = scope.GetRequiredService<IBuiltInAuthorizationMetadataExchangeProvider>();
        var client = scope.GetRequiredService<IIdentityManagerClient>();

        // Before the import, version 1 of the definition is unknown. After
        // ImportApiRightsObjectsAsync it is found, while version 2 still is not, which shows the
        // check works per version.
        Assert.False(await client.CheckRightObjectsDefinitionAsync("FENIX", ApiAuthorizationMetadataBuilder.FeatureCode, "1"));
        await exchange.ImportApiRightsObjectsAsync("FENIX", "1", b => b.AddController(typeof(InvoicesController)), CancellationToken.None);
        Assert.True(await client.CheckRightObjectsDefinitionAsync("FENIX", ApiAuthorizationMetadataBuilder.FeatureCode, "1"));
        Assert.False(await client.CheckRightObjectsDefinitionAsync("FENIX", ApiAuthorizationMetadataBuilder.FeatureCode, "2"));
    }
}
