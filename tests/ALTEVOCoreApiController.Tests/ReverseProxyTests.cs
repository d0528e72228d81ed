using ALTEVO.Core.ApiController.Extensions;
using ALTEVO.Core.ApiController.Options;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Configuration;
using Microsoft.Extensions.DependencyInjection;
using Microsoft.Extensions.Options;
using Xunit;

namespace ALTEVO.Core.ApiController.Tests;

public class ReverseProxyTests
{
    private static WebApplication App(string basePath)
    {
        var builder = WebApplication.CreateBuilder();
        builder.WebHost.UseUrls("http://127.0.0.1:0");
        builder.Configuration["ReverseProxyOptions:BasePath"] = basePath;
        builder.Services.AddReverseProxy(builder.Configuration);
        var app = builder.Build();
        app.UseReverseProxy(app.Services.GetRequiredService<IOptions<ReverseProxyOptions>>());
        app.UseRouting();
        app.MapGet("/where", (HttpContext c) => $"{c.Request.Scheme} {c.Request.PathBase} {c.Request.Path}");
        return app;
    }

    [Fact]
    public async Task Behind_the_proxy_the_base_path_is_passed_and_https_forced()
    {
        await using var app = App("/shop");
        await app.StartAsync();
        var answer = await new HttpClient().GetStringAsync(app.Urls.First() + "/shop/where");
        Assert.Equal("https /shop /where", answer);
    }

    [Fact]
    public void A_base_path_without_a_leading_slash_is_refused()
    {
        Assert.Throws<InvalidOperationException>(() => App("shop"));
    }
}
