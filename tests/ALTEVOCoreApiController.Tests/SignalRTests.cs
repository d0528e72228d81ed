using System.Net;
using ALTEVO.Core.ApiController.SignalR;
using ALTEVO.Core.ApiController.SignalR.Extensions;
using ALTEVO.Core.Identity;
using ALTEVO.Core.Identity.Extensions;
using ALTEVO.Core.Identity.Middlewares;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.AspNetCore.SignalR.Client;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Xunit;

namespace ALTEVO.Core.ApiController.Tests;

public class EchoHub : AuthorizedHubBase
{
    public string WhoAmI() => Context.GetRuntimeContext().Security.User.GetUserId();
}

public class SignalRTests : IClassFixture<SsoFixture>, IAsyncLifetime
{
    private readonly SsoFixture _sso;
    private WebApplication _app;
    private string _url;

    public SignalRTests(SsoFixture sso) => _sso = sso;

    public async Task InitializeAsync()
    {
        var builder = WebApplication.CreateBuilder();
        builder.WebHost.UseUrls("http://127.0.0.1:0");
        builder.Configuration.AddInMemoryCollection(_sso.Settings);
        builder.Services.AddSignalR();
        builder.Services.AddRuntimeContexts();
        builder.Services.AddPlatformAuthentication(builder.Configuration, new[] { "/hubs/echo" });
        builder.Services.AddAuthorization();
        _app = builder.Build();
        _app.UseAuthentication();
        _app.UseMiddleware<IdentityContextMiddleware>();
        _app.UseAuthorization();
        _app.MapHub<EchoHub>("/hubs/echo");
        _app.MapGet("/api/ping", () => "pong").RequireAuthorization();
        await _app.StartAsync();
        _url = _app.Urls.First();
    }

    public async Task DisposeAsync() => await _app.DisposeAsync();

    [Fact]
    public async Task A_hub_call_sees_the_callers_runtime_context()
    {
        await using var connection = new HubConnectionBuilder()
            .WithUrl(_url + "/hubs/echo", o => o.AccessTokenProvider = () => Task.FromResult(_sso.Server.IssueUserToken("alice")))
            .Build();
        await connection.StartAsync();
        Assert.Equal("u-alice", await connection.InvokeAsync<string>("WhoAmI"));
    }

    [Fact]
    public async Task The_query_string_token_counts_on_hub_paths_only()
    {
        var token = _sso.Server.IssueUserToken("alice");
        using var http = new HttpClient { BaseAddress = new Uri(_url) };
        Assert.Equal(HttpStatusCode.OK, (await http.PostAsync($"hubs/echo/negotiate?negotiateVersion=1&access_token={token}", null)).StatusCode);
        Assert.Equal(HttpStatusCode.Unauthorized, (await http.PostAsync("hubs/echo/negotiate?negotiateVersion=1", null)).StatusCode);
        Assert.Equal(HttpStatusCode.Unauthorized, (await http.GetAsync($"api/ping?access_token={token}")).StatusCode);
    }
}
