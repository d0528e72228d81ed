/*
 * Builds a service container with each of two registration methods for the identity provider
 * client, resolves the client from a scope and lists tenants on a local test server. The server's
 * IssuedTokens shows which path was taken. With client id and secret in SsoAuthOptions, the client
 * signs in and one token is issued. When it forwards the caller's token from
 * IConnectorTokenProvider, none is issued.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Multitenancy;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.IdentityProvider.AspNetCore.Extensions;
using ALTEVO.IdentityProvider.Connector;
using AltevoServices;
using Microsoft.Extensions.DependencyInjection;
using Xunit;

namespace ALTEVOIdentityProviderAspNetCore.Tests;

/// <summary>050's two registrations of the 009 client, called against the services stand-in.</summary>
public class RegistrationTests
{
    /// <summary>
    /// Returns a fixed caller token without asking any token endpoint, so the second test can see
    /// that the server issued nothing.
    /// </summary>
    private sealed class FixedToken : IConnectorTokenProvider
    {
        public Task<string> GetAccessTokenAsync(CancellationToken ct = default) => Task.FromResult("caller-token");
    }

    [Fact]
    public async Task Client_with_its_own_sign_in_reaches_the_service()
    {
        await using var server = await AltevoServer.StartAsync();
        var services = new ServiceCollection().AddLogging();
        services.Configure<SsoAuthOptions>(o => { o.Authority = server.BaseUrl; o.ClientId = "svc"; o.ClientSecret = "secret"; });
        // ITenantContext resolves to null, so the client is built with no tenant present.
        services.AddSingleton<ITenantContext>(_ => null);
        services.AddIdentityProviderClient(o => o.BaseUrl = server.BaseUrl);
        using var provider = services.BuildServiceProvider();

        var client = provider.CreateScope().ServiceProvider.GetRequiredService<IIdentityProviderClient>();
        Assert.Empty((await client.Tenants.GetTenantsAsync(new PagingFilter())).Items);
        // Exactly one token request reached the server, made by the client's own sign-in for the
        // tenant listing.
        Assert.Single(server.IssuedTokens);
    }

    [Fact]
    public async Task Client_with_the_callers_identity_uses_the_callers_token()
    {
        await using var server = await AltevoServer.StartAsync();
        var services = new ServiceCollection().AddLogging();
        services.AddScoped<IConnectorTokenProvider, FixedToken>();
        services.AddIdentityProviderClientDelegateIdentity(o => o.BaseUrl = server.BaseUrl);
        using var provider = services.BuildServiceProvider();

        var client = provider.CreateScope().ServiceProvider.GetRequiredService<IIdentityProviderClient>();
        Assert.Empty((await client.Tenants.GetTenantsAsync(new PagingFilter())).Items);
        // No token request reached the server, which shows that this registration used
        // FixedToken's value instead of signing in.
        Assert.Empty(server.IssuedTokens);
    }
}
