/*
 * Tests the ASP.NET Core telemetry setup end to end and its telemetry initializer on its own. The
 * first test starts a local ingestion sink and a local token authority, runs a minimal web app
 * with telemetry sent to the sink, and calls it with a bearer token. It then inspects the JSON
 * envelopes the sink received. The second test calls the initializer directly with an empty
 * configuration.
 */
using System.Net.Http.Headers;
using System.Text.Json;
using ALTEVO.Core.Telemetry.Client;
using ALTEVO.Core.Telemetry.Client.AspNetCore;
using ALTEVO.IdentityManager.AspNetCore.Authorization.Config;
using AppInsightsSink;
using Microsoft.ApplicationInsights;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using SsoAuthority;
using Xunit;

public class TelemetryAspNetCoreTests
{
    [Fact]
    public async Task Requests_reach_the_ingestion_endpoint_stamped_with_service_tenant_and_user()
    {
        var sink = new AppInsightsSinkServer();
        sink.Start(0);
        // The single known user has subject u-alice and tenant t-1, and the stamped user and
        // tenant ids must match these.
        var sso = new SsoAuthorityServer(new SsoData { Users = { new SsoUser { UserName = "alice", Subject = "u-alice", TenantId = "t-1" } } });
        sso.Start(0);
        try
        {
            var builder = WebApplication.CreateBuilder();
            // Port 0 lets the server choose a free port, and the real address is read from
            // app.Urls after start.
            builder.WebHost.UseUrls("http://127.0.0.1:0");
            builder.Configuration["Telemetry:ServiceName"] = "orders";
            builder.Services.Configure<AuthorizationServiceOptions>(o => o.ApplicationCode = "ORD");
            // The endpoint sends ingestion to the sink, and the instrumentation key is random for
            // each run.
            builder.Services.AddTelemetry(new TelemetryOptions { Endpoint = sink.Url, InstrumentationKey = Guid.NewGuid().ToString(), ServiceName = "orders" });
            await using var app = builder.Build();
            app.MapGet("/hello", (Telemetry telemetry) => { telemetry.TrackEvent("hello-called"); return "hi"; });
            await app.StartAsync();

            using var client = new HttpClient();
            client.DefaultRequestHeaders.Authorization = new AuthenticationHeaderValue("Bearer", sso.IssueUserToken("alice"));
            Assert.Equal("hi", await client.GetStringAsync(app.Urls.First() + "/hello"));
            // Flush pushes buffered items, but delivery is asynchronous, hence the polling below.
            app.Services.GetRequiredService<TelemetryClient>().Flush();

            JsonElement request = default;
            // Polls up to 100 times, 100 ms apart (about ten seconds), for the request item named
            // GET /hello. If none arrives, request stays default with kind Undefined, and the
            // GetProperty call after the loop throws.
            for (var i = 0; i < 100 && request.ValueKind == JsonValueKind.Undefined; i++)
            {
                await Task.Delay(100);
                request = sink.Items.FirstOrDefault(e => e.GetProperty("data").GetProperty("baseData").TryGetProperty("name", out var n) && n.GetString() == "GET /hello" && e.GetProperty("data").GetProperty("baseType").GetString() == "RequestData");
            }
            var properties = request.GetProperty("data").GetProperty("baseData").GetProperty("properties");
            // The service name becomes the cloud role tag, while application code, tenant and user
            // become custom properties.
            Assert.Equal("orders", request.GetProperty("tags").GetProperty("ai.cloud.role").GetString());
            Assert.Equal("ORD", properties.GetProperty("altevo_application_code").GetString());
            Assert.Equal("t-1", properties.GetProperty("altevo_tenant_id").GetString());
            Assert.Equal("u-alice", properties.GetProperty("altevo_user_id").GetString());
            // The event tracked inside the endpoint must also reach the sink.
            Assert.Contains(sink.Items, e => e.GetProperty("data").GetProperty("baseType").GetString() == "EventData");
        }
        finally { sso.Stop(); sink.Stop(); }
    }

    [Fact]
    public void A_service_without_a_telemetry_section_still_stamps_its_items()
    {
        // An empty configuration has no Telemetry section, yet the application code from the
        // authorization options is still written to the item's global properties.
        var initializer = new AltevoTelemetryInitializer(new ConfigurationBuilder().Build(), Microsoft.Extensions.Options.Options.Create(new AuthorizationServiceOptions { ApplicationCode = "ORD" }));
        var item = new Microsoft.ApplicationInsights.DataContracts.TraceTelemetry("x");
        initializer.Initialize(item);
        Assert.Equal("ORD", item.Context.GlobalProperties["altevo_application_code"]);
    }
}
