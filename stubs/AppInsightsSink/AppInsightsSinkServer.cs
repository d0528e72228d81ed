// Stand-in for the self-hosted Application Insights ingestion endpoint: on 127.0.0.1 it accepts
// what the SDK's channels post to {IngestionEndpoint}v2/track or v2.1/track (JSON lines, gzip or
// plain), keeps every telemetry envelope and answers with the counts the SDK expects; it also
// answers the SDK's application-id lookup (GET .../profiles/{key}/appId).
using System.Collections.Concurrent;
using System.IO.Compression;
using System.Text.Json;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Logging;

namespace AppInsightsSink;

public class AppInsightsSinkServer
{
    private WebApplication _app;

    /// <summary>Every envelope received, as sent (name, iKey, tags, data.baseType, data.baseData).</summary>
    public ConcurrentQueue<JsonElement> Items { get; } = new();

    public string Url { get; private set; }

    public void Start(int port)
    {
        var builder = WebApplication.CreateSlimBuilder();
        builder.WebHost.UseUrls($"http://127.0.0.1:{port}");
        builder.Logging.SetMinimumLevel(LogLevel.Warning);
        _app = builder.Build();
        _app.MapPost("/{**path}", async (HttpRequest request, string path) =>
        {
            if (!path.EndsWith("/track")) return Results.NotFound();
            Stream body = request.Body;
            if (request.Headers.ContentEncoding.ToString().Contains("gzip")) body = new GZipStream(body, CompressionMode.Decompress);
            var text = await new StreamReader(body).ReadToEndAsync();
            var count = 0;
            foreach (var line in text.Split('\n', StringSplitOptions.RemoveEmptyEntries | StringSplitOptions.TrimEntries))
            {
                using var json = JsonDocument.Parse(line);
                var envelopes = json.RootElement.ValueKind == JsonValueKind.Array ? json.RootElement.EnumerateArray().ToList() : new List<JsonElement> { json.RootElement };
                foreach (var envelope in envelopes) { Items.Enqueue(envelope.Clone()); count++; }
            }
            return Results.Json(new { itemsReceived = count, itemsAccepted = count, errors = Array.Empty<object>() });
        });
        // The SDK asks for the application id of its key; the key itself serves as the id.
        _app.MapGet("/{**path}", (string path) => path.EndsWith("/appId") && path.Contains("profiles/")
            ? Results.Text(path.Split('/')[^2]) : Results.NotFound());
        _app.StartAsync().GetAwaiter().GetResult();
        Url = _app.Urls.First();
    }

    public void Stop() => _app?.StopAsync().GetAwaiter().GetResult();
}
