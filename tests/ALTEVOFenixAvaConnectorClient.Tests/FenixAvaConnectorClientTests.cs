using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Options;
using ALTEVO.FenixAvaConnector.Client;
using ALTEVO.FenixAvaConnector.Client.Options;
using ALTEVO.FenixAvaConnector.Contracts.FenixModels;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Xunit;

namespace ALTEVOFenixAvaConnectorClient.Tests;

/// <summary>The 076 client's jobs against the services stand-in (records named by their Fenix numbers).</summary>
public class FenixAvaConnectorClientTests : IAsyncLifetime
{
    private const decimal FenixIco = 12345678m;
    private AltevoServer server;
    private FenixAvaConnectorClient client;

    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "fenix-connector", ClientSecret = "test-secret" });
        client = new FenixAvaConnectorClient(new FenixAvaConnectorClientOptions { BaseUrl = server.BaseUrl },
            NullLogger<IFenixAvaConnectorClient>.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());
    }

    public async Task DisposeAsync() => await server.DisposeAsync();

    [Fact]
    public async Task Organization_is_published_and_deleted()
    {
        Assert.NotNull(await client.PublishOrganizationDataAsync(7));
        Assert.True(await client.DeleteOrganizationAsync(7, FenixIco));
        Assert.False(await client.DeleteOrganizationAsync(7, FenixIco));
    }

    [Fact]
    public async Task Document_is_published_and_deleted()
    {
        Assert.NotNull(await client.PublishDocumentDataAsync(11, new FenixDocumentPublishRequestModel { FenixIco = FenixIco, withReferenceNumber = true }));
        Assert.True(await client.DeleteDocumentAsync(11, FenixIco));
        Assert.False(await client.DeleteDocumentAsync(12, FenixIco));
    }
}
