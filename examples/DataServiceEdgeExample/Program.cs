// Example edge agent of the DataService (024): it signs in at the token endpoint, registers itself,
// enqueues records of a source, lists the source's queue and reports its status. Base URL of the
// services: first argument, else the stand-in (stubs/AltevoServices) is started here on 127.0.0.1.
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

await using var standIn = args.Length == 0 ? await AltevoServer.StartAsync() : null;
string baseUrl = args.Length > 0 ? args[0] : standIn.BaseUrl;
var sso = Options.Create(new SsoAuthOptions { Authority = baseUrl, ClientId = "edge-agent", ClientSecret = "example-secret" });
var client = new DataServiceEdgeClient(new DataServiceAgentOptions { BaseUrl = baseUrl, AgentCode = "edge-1", AgentVersion = "1.0" },
    NullLogger<DataServiceEdgeClient>.Instance, new ClientTokenProvider(sso, null), Array.Empty<IRequestHeaderProvider>());

var config = await client.ConfigureAgentAsync(new DataAgentEdgeRegistration { AgentCode = "edge-1", Description = "Fenix edge", SourceIds = { "source-1" } });
Console.WriteLine($"agent registered: {config.AgentCode}");
var records = new EdgeDataCollection<EdgeDataRecord> { Items = { new EdgeDataRecord { MandantCode = "M1", EntityId = "Invoice", RecordId = "2026-001", Data = new { Total = 121.0 } } } };
await client.StartEnqueueDataAsync("source-1", Guid.NewGuid().ToString(), records);
Console.WriteLine($"queue items of source-1: {(await client.GetEnqueueDataAsync("source-1", new PagingFilter())).Count}");
await client.SetAgentStatusAsync(new DataAgentEdgeStatus { Running = true, Message = "idle" });
Console.WriteLine("agent status reported");
