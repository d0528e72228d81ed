// Stand-in for the ALTEVO DataService and its edge (agent) API, the routes the data-service
// clients call (SYTANIA Morpheus integration, DataService Edge client). One ASP.NET Core app on
// 127.0.0.1 keeps in memory:
//   data agents and data sources (get by id or code, import, integration settings),
//   data-transformation definitions of a source (list, create, update),
//   the operating log (write, filtered list),
//   the edge input queue: an enqueued batch is transformed at once - each record lands in the data
//   model its source's transformation maps the record's EntityId to (only the mapped fields when the
//   mapping names fields), a deleted record leaves the model - and the queue item answers
//   Completed, or Completed_With_Errors when a record had no mapping,
//   data records per model: a page filtered by mandant, publishing source, external id and any
//   other field (a dotted name walks into nested objects), or one record by id.
// A data record's id is {ModelId, RecordId}: RecordId is the edge record's ReferenceId (a new one
// when it has none); its ExternalId is "{source id}:{record id at the source}".
// Every api route wants an Authorization header.
using System.Text.Json;
using System.Text.Json.Nodes;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Logging;

namespace AltevoServices;

public sealed class DataServiceServer : IAsyncDisposable
{
    private readonly object sync = new();
    private readonly List<JsonObject> agents = new(), sources = new(), transformations = new(), log = new(), queue = new();
    private readonly Dictionary<string, List<JsonObject>> records = new(StringComparer.OrdinalIgnoreCase);
    private readonly WebApplication app;

    public string BaseUrl { get; }

    private DataServiceServer(WebApplication app, string baseUrl) { this.app = app; BaseUrl = baseUrl; }

    /// <summary>Starts listening on http://127.0.0.1:port/ (port 0: a free one).</summary>
    public static async Task<DataServiceServer> StartAsync(int port = 0)
    {
        var builder = WebApplication.CreateSlimBuilder();
        builder.Logging.ClearProviders();
        builder.WebHost.UseUrls($"http://127.0.0.1:{port}");
        var app = builder.Build();
        DataServiceServer server = null;
        app.Run(ctx => server.HandleAsync(ctx));
        await app.StartAsync();
        server = new DataServiceServer(app, app.Urls.First().TrimEnd('/') + "/");
        return server;
    }

    public async ValueTask DisposeAsync() => await app.DisposeAsync();

    private async Task HandleAsync(HttpContext ctx)
    {
        var req = ctx.Request;
        var p = req.Path.Value.Trim('/').Split('/').Select(Uri.UnescapeDataString).ToArray();
        if (p.Length < 3 || !p[0].Equals("api", StringComparison.OrdinalIgnoreCase)) { ctx.Response.StatusCode = 404; return; }
        if (!req.Headers.ContainsKey("Authorization")) { ctx.Response.StatusCode = 401; return; }
        p = p.Skip(2).ToArray();
        JsonObject body = null;
        if (req.ContentLength > 0 || req.Headers.TransferEncoding.Count > 0)
        {
            var text = await new StreamReader(req.Body).ReadToEndAsync();
            if (text.Length > 0) body = JsonNode.Parse(text) as JsonObject;
        }
        string QueryValue(string key) => req.Query.FirstOrDefault(q => q.Key.Equals(key, StringComparison.OrdinalIgnoreCase)).Value.ToString() is var v && v.Length > 0 ? v : null;
        int offset = int.TryParse(QueryValue("Offset"), out var o) ? o : 0, limit = int.TryParse(QueryValue("Limit"), out var l) ? l : int.MaxValue;
        JsonNode Page(IEnumerable<JsonObject> list) => new JsonObject
        {
            ["Items"] = new JsonArray(list.Skip(offset).Take(limit).Select(i => i.DeepClone()).ToArray()),
            ["TotalCount"] = list.Count()
        };

        JsonNode reply = null;
        int status = 200;
        string method = req.Method, what = p[0].ToLowerInvariant();
        lock (sync)
        {
            switch (what)
            {
                case "dataagents" when HttpMethods.IsGet(method):
                    reply = p.Length > 2 && p[1].Equals("code", StringComparison.OrdinalIgnoreCase)
                        ? agents.FirstOrDefault(a => Same(a, "Code", p[2])) : agents.FirstOrDefault(a => Same(a, "Id", p[1]));
                    break;
                case "dataagents":
                    agents.RemoveAll(a => Same(a, "Id", Str(body, "Id")));
                    body["Deleted"] = false;
                    agents.Add(body);
                    reply = body;
                    break;
                case "datasources" when HttpMethods.IsGet(method):
                    reply = p.Length > 1 ? sources.FirstOrDefault(s => Same(s, "Id", p[1])) : Page(sources.Where(s => QueryValue("agentId") == null || Same(s, "AgentId", QueryValue("agentId"))));
                    break;
                case "datasources" when p.Length > 2:
                    var source = sources.FirstOrDefault(s => Same(s, "Id", p[1]));
                    if (source != null) source["IntegrationSettings"] = body;
                    reply = source;
                    break;
                case "datasources":
                    sources.RemoveAll(s => Same(s, "Id", Str(body, "Id")));
                    body["Mappings"] = new JsonArray();
                    body["ConsumerSettings"] = new JsonArray();
                    sources.Add(body);
                    reply = body;
                    break;
                case "datatransformations" when HttpMethods.IsGet(method):
                    reply = Page(transformations.Where(t => QueryValue("sourceId") == null || Same(t, "SourceId", QueryValue("sourceId"))));
                    break;
                case "datatransformations" when HttpMethods.IsPut(method):
                    var transformation = transformations.FirstOrDefault(t => Same(t, "Id", p[1]));
                    if (transformation != null) foreach (var f in body) transformation[f.Key] = f.Value?.DeepClone();
                    reply = transformation;
                    break;
                case "datatransformations":
                    body["Id"] = Guid.NewGuid().ToString();
                    transformations.Add(body);
                    reply = body;
                    break;
                case "operatinglog" when HttpMethods.IsGet(method):
                    reply = Page(log.Where(e => (QueryValue("SourceId") == null || Same(e, "SourceId", QueryValue("SourceId")))
                        && (QueryValue("OperationId") == null || Same(e, "OperationId", QueryValue("OperationId")))
                        && (QueryValue("IncludeSystemLevel") == "True" || !Same(e, "SystemLevel", "true"))
                        && (QueryValue("SeverityLevel") == null || (int)e["Severity"] >= Severity(QueryValue("SeverityLevel")))
                        && (QueryValue("CreatedFrom") == null || DateTime.Parse(Str(e, "CreatedOn")) >= DateTime.Parse(QueryValue("CreatedFrom")))));
                    break;
                case "operatinglog":
                    body["Id"] = Guid.NewGuid().ToString();
                    body["CreatedOn"] = DateTime.UtcNow.ToString("o");
                    log.Add(body);
                    reply = body;
                    break;
                case "data" when p.Length > 2:
                    reply = Records(p[1]).FirstOrDefault(r => Same(r["Id"].AsObject(), "RecordId", p[2]));
                    break;
                case "data":
                    var filters = req.Query.Where(q => !new[] { "Offset", "Limit", "SelfSourceId" }.Contains(q.Key, StringComparer.OrdinalIgnoreCase)).ToList();
                    reply = Page(Records(p[1]).Where(r => filters.All(f => Same(r, f.Key, f.Value.ToString()))));
                    break;
                case "sourcingdata":
                    reply = Edge(p, method, body, QueryValue("operationId"), Page, ref status);
                    break;
            }
        }
        if (reply == null && status == 200) status = 404;
        ctx.Response.StatusCode = status;
        if (reply != null)
        {
            ctx.Response.ContentType = "application/json";
            await ctx.Response.WriteAsync(reply.ToJsonString());
        }
    }

    /// <summary>The edge routes: input queue, agent configuration and status.</summary>
    private JsonNode Edge(string[] p, string method, JsonObject body, string operationId, Func<IEnumerable<JsonObject>, JsonNode> page, ref int status)
    {
        string route = p[1].ToLowerInvariant();
        if (route == "getedgeconfiguration")
        {
            var source = sources.FirstOrDefault(s => Same(s, "Id", p[2]));
            return source == null ? null : new JsonObject { ["SourceId"] = p[2], ["Name"] = source["Name"]?.DeepClone(), ["Enabled"] = source["Enabled"]?.DeepClone() };
        }
        if (route == "configureedgeagent")
        {
            var agent = agents.FirstOrDefault(a => Same(a, "Code", Str(body, "AgentCode")));
            if (agent == null) return null;
            return new JsonObject
            {
                ["AgentId"] = agent["Id"]?.DeepClone(), ["AgentCode"] = agent["Code"]?.DeepClone(), ["Enabled"] = agent["Enabled"]?.DeepClone(),
                ["Sources"] = new JsonArray(sources.Where(s => Same(s, "AgentId", Str(agent, "Id"))).Select(s => (JsonNode)new JsonObject { ["SourceId"] = s["Id"]?.DeepClone(), ["Name"] = s["Name"]?.DeepClone(), ["Enabled"] = s["Enabled"]?.DeepClone() }).ToArray())
            };
        }
        if (route == "setagentstatus") return new JsonObject();
        // EnqueueDataBySourceId/{source}[/start | /append/{item} | /cancel/{item} | /status/{item}]
        string sourceId = p[2];
        if (p.Length == 3) return page(queue.Where(q => Same(q, "SourceId", sourceId)));
        string step = p[3].ToLowerInvariant();
        var item = p.Length > 4 ? queue.FirstOrDefault(q => Same(q, "SourceId", sourceId) && Same(q, "QueueItemId", p[4])) : null;
        if (step == "start")
        {
            item = new JsonObject { ["QueueItemId"] = Guid.NewGuid().ToString(), ["OperationId"] = operationId ?? Guid.NewGuid().ToString(), ["SourceId"] = sourceId, ["ItemCount"] = 0, ["CreatedOn"] = DateTime.UtcNow.ToString("o") };
            queue.Add(item);
        }
        if (item == null) return null;
        if (step == "cancel") { item["Status"] = 6; status = 204; return null; }
        if (step == "start" || step == "append")
        {
            int errors = 0, count = 0;
            foreach (var record in (body?["Items"] as JsonArray ?? new JsonArray()).OfType<JsonObject>())
            {
                count++;
                if (!Enqueue(sourceId, record)) errors++;
            }
            item["ItemCount"] = (int)item["ItemCount"] + count;
            item["Status"] = errors == 0 ? 4 : 5;
            item["Message"] = errors == 0 ? null : $"{errors} of {count} records have no transformation of their entity";
            item["ChangedOn"] = DateTime.UtcNow.ToString("o");
        }
        return item;
    }

    /// <summary>Transforms one edge record into the data model its entity maps to; false when none does.</summary>
    private bool Enqueue(string sourceId, JsonObject record)
    {
        var mapping = transformations.Where(t => Same(t, "SourceId", sourceId))
            .SelectMany(t => (t["Mappings"] as JsonArray ?? new JsonArray()).OfType<JsonObject>())
            .FirstOrDefault(m => Same(m, "EntityId", Str(record, "EntityId")));
        if (mapping == null) return false;
        var model = Records(Str(mapping, "ModelId"));
        string externalId = $"{sourceId}:{Str(record, "RecordId")}";
        var existing = model.FirstOrDefault(r => Same(r, "ExternalId", externalId));
        if (record["IsDeleted"]?.GetValue<bool>() == true)
        {
            if (existing != null) model.Remove(existing);
            return true;
        }
        var data = record["Data"] as JsonObject ?? new JsonObject();
        var fields = mapping["Fields"] as JsonObject;
        var target = new JsonObject();
        foreach (var f in fields == null ? data.Select(d => (From: d.Key, To: d.Key)) : fields.Select(f => (From: f.Key, To: f.Value?.ToString())))
            target[f.To] = Field(data, f.From)?.DeepClone();
        string recordId = existing?["Id"]?["RecordId"]?.ToString() ?? Str(record, "ReferenceId") ?? Guid.NewGuid().ToString();
        target["Id"] = new JsonObject { ["ModelId"] = Str(mapping, "ModelId"), ["RecordId"] = recordId };
        target["ExternalId"] = externalId;
        target["MandantCode"] = Str(record, "MandantCode");
        target["SourceId"] = sourceId;
        if (existing != null) model.Remove(existing);
        model.Add(target);
        return true;
    }

    private List<JsonObject> Records(string modelId)
    {
        if (!records.TryGetValue(modelId, out var list)) records[modelId] = list = new List<JsonObject>();
        return list;
    }

    private static int Severity(string v) => int.TryParse(v, out var n) ? n : (int)Enum.Parse<SeverityName>(v, true);

    private enum SeverityName { Information, Warning, Error }

    /// <summary>A field by name, case-insensitive; "a.b.c" walks into nested objects.</summary>
    private static JsonNode Field(JsonObject o, string name)
    {
        JsonNode node = o;
        foreach (var part in name.Split('.'))
            node = (node as JsonObject)?.FirstOrDefault(x => x.Key.Equals(part, StringComparison.OrdinalIgnoreCase)).Value;
        return node;
    }

    private static string Str(JsonObject o, string name) => o == null ? null : Field(o, name) is JsonValue v ? v.ToString() : null;

    private static bool Same(JsonObject o, string name, string value) =>
        value != null && string.Equals(Str(o, name), value, StringComparison.OrdinalIgnoreCase);
}
