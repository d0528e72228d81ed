/*
 * Tests PlatformAuthorizationService built over an IdentityManagerClient and a MemoryCache,
 * against a server that is started for each test. A fixed Context gives the service a caller whose
 * ClientId claim is erp. Each test first shows a refusal and then changes the server state through
 * the client. The new answer appears only after ResetCache, because earlier answers are held in
 * the cache.
 */
using System.Security.Claims;
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Authorization;
using ALTEVO.Core.Identity.Contexts;
using ALTEVO.Core.Identity.Exceptions;
using ALTEVO.Core.Identity.Options;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Services;
using ALTEVO.IdentityManager.Connector;
using ALTEVO.IdentityManager.Connector.Options;
using ALTEVO.IdentityManager.Contracts;
using ALTEVO.IdentityManager.Contracts.MetadataImports;
using AltevoServices;
using Microsoft.Extensions.Caching.Memory;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Xunit;

namespace ALTEVOIdentityManagerAspNetCoreAuthorization.Tests;

/// <summary>074's PlatformAuthorizationService over the 004 client and the services stand-in.</summary>
public class PlatformAuthorizationServiceTests : IAsyncLifetime
{
    /// <summary>
    /// Runtime context whose only populated part is Security: a principal carrying the erp client
    /// id. Localization and Trace return null.
    /// </summary>
    private sealed class Context : IRuntimeContext
    {
        public ILocalizationContext Localization => null;
        public ITraceContext Trace => null;
        public IRequestSecurityContext Security { get; } = new RequestSecurityContext(
            new ClaimsPrincipal(new ClaimsIdentity(new[] { new Claim(KnownClaimTypes.ClientId, "erp") }, "test")));
    }

    private AltevoServer server;
    private IdentityManagerClient client;
    private PlatformAuthorizationService service;

    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "erp", ClientSecret = "secret" });
        client = new IdentityManagerClient(new IdentityManagerClientOptions { BaseUrl = server.BaseUrl },
            NullLogger<IdentityManagerClient>.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());
        // The service gets the same SSO options and client that the test uses, so grants imported
        // through client are what the service later asks about. ApplicationCode FENIX ties its
        // right-object checks to that application's definitions.
        service = new PlatformAuthorizationService(NullLogger<PlatformAuthorizationService>.Instance,
            Options.Create(new AuthorizationServiceOptions { ApplicationCode = "FENIX" }), sso, client, new Context(), new MemoryCache(new MemoryCacheOptions()));
    }

    public async Task DisposeAsync() => await server.DisposeAsync();

    [Fact]
    public async Task Right_object_is_refused_until_a_role_authorization_grants_it_and_the_cache_is_reset()
    {
        var requirement = new RightObjectAuthorizationRequirement { RightObjectCode = "Invoices", Permission = Permission.Read };
        // No role authorization exists yet, so a Read on Invoices is refused with the permission
        // exception.
        await Assert.ThrowsAsync<UnauthorizedAccessByPermissionException>(() => service.AuthorizeAsync(requirement));

        await client.ImportRoleAuthorizationDefinitionAsync(new ApplicationRoleAuthorizationDefinition
        {
            ApplicationCode = "FENIX", Version = "1",
            Authorizations = { new ApplicationRoleAuthorizationModel { RoleCode = "Accountant", Rights = new List<ApplicationRoleAuthorizationItemModel> { new() { Code = "Invoices", Permissions = new[] { Permission.Read } } } } }
        });
        // the refusal stays cached
        await Assert.ThrowsAsync<UnauthorizedAccessByPermissionException>(() => service.AuthorizeAsync(requirement));
        // Clearing the cache makes the next call ask the server again. The server now finds the
        // imported Read grant on Invoices, so the call returns without throwing.
        service.ResetCache();
        await service.AuthorizeAsync(requirement);
    }

    [Fact]
    public async Task Role_is_authorized_only_when_assigned()
    {
        // With no account role assigned, the role check throws the role-specific exception rather
        // than the permission one.
        await Assert.ThrowsAsync<UnauthorizedAccessByRoleException>(() => service.AuthorizeByRoleAsync("Accountant"));
        await client.CreateAccountRoleAsync(new AccountRoleModelCreate { AccountId = "acc-1", RoleId = "role-1", RoleCode = "Accountant" });
        // The earlier refusal was cached as well, so the cache is reset before checking again
        // after the assignment.
        service.ResetCache();
        await service.AuthorizeByRoleAsync("Accountant");
    }
}
