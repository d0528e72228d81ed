/*
 * Runs DataServiceEdgeClient against a server that is started for each test through xUnit's
 * IAsyncLifetime. InitializeAsync starts the server and builds the client against its BaseUrl with
 * agent code edge-1. DisposeAsync shuts the server down. One test enqueues a record and lists it
 * back for the same source. The other test registers the agent and then sends a status.
 */
using ALTEVO.Core.ApiConnector;
using ALTEVO.Core.ApiConnector.TokenProviders;
using ALTEVO.Core.Identity.Options;
using ALTEVO.Core.Paging.Contracts.Filters;
using ALTEVO.DataService.Edge.Client;
using ALTEVO.DataService.Edge.Client.Options;
using ALTEVO.DataService.Edge.Contracts;
using AltevoServices;
using Microsoft.Extensions.Logging.Abstractions;
using Microsoft.Extensions.Options;
using Xunit;

namespace ALTEVODataServiceEdgeClient.Tests;

/// <summary>The 024 client's jobs against the services stand-in.</summary>
public class DataServiceEdgeClientTests : IAsyncLifetime
{
    private AltevoServer server;
    private DataServiceEdgeClient client;

    public async Task InitializeAsync()
    {
        server = await AltevoServer.StartAsync();
        // The SSO Authority is given the same BaseUrl as the API, so the token provider and the
        // client both talk to the one server started above.
        var sso = Options.Create(new SsoAuthOptions { Authority = server.BaseUrl, ClientId = "edge-agent", ClientSecret = "test-secret" });
        client = new DataServiceEdgeClient(new DataServiceAgentOptions { BaseUrl = server.BaseUrl, AgentCode = "edge-1" },
            NullLogger<DataServiceEdgeClient>.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());
    }

    public async Task DisposeAsync() => await server.DisposeAsync();

    [Fact]
    public async Task Enqueued_records_are_listed_for_their_source()
    {
        var records = new EdgeDataCollection<EdgeDataRecord> { Items = { new EdgeDataRecord { MandantCode = "M1", EntityId = "Invoice", RecordId = "2026-001", Data = new { Total = 121 } } } };
        Assert.NotNull(await client.StartEnqueueDataAsync("source-1", "op-1", records));
        // Only one record was enqueued under source-1, so the listing for that source with a
        // default PagingFilter is expected to hold exactly one entry.
        Assert.Single(await client.GetEnqueueDataAsync("source-1", new PagingFilter()));
    }

    [Fact]
    public async Task Agent_is_configured_and_reports_its_status()
    {
        var configuration = await client.ConfigureAgentAsync(new DataAgentEdgeRegistration { AgentCode = "edge-1", SourceIds = { "source-1" } });
        Assert.Equal("edge-1", configuration.AgentCode);
        // The status is built with a different AgentCode on purpose. The assertion after the call
        // expects the client to overwrite it on the passed object with the configured agent code
        // edge-1.
        var status = new DataAgentEdgeStatus { AgentCode = "other", Running = true };
        await client.SetAgentStatusAsync(status);
        Assert.Equal("edge-1", status.AgentCode);
    }
}
