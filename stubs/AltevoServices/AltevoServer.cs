// Stand-in for the ALTEVO REST services that the connectors call (Identity Manager, Identity Provider
// with its sign-in token endpoint, Subject Manager, Content Manager, DataService Edge, the Fenix-Ava
// connector). One ASP.NET Core minimal API on 127.0.0.1 keeps what the clients send in memory, per
// resource (the first path segment after api/vN, or a sub-collection "resource/{id}/things"), and
// gives it back on the routes they call:
//   POST/PUT/PATCH  store the JSON body (a new item gets an id; path values become its keys) or merge it
//                   into the item the path names, field names matched ignoring case; a multipart
//                   upload keeps the file's bytes. The Dispatches routes answer true.
//   GET             the item whose id, code, name, number or path key the path names (a segment next
//                   to a "by…/Of…" word is such a value, letters or not); a list {items,totalCount} of
//                   the items that refer to the path values or fit the query (Offset/Limit page it; a
//                   single item answers as the item and as a one-item page; an empty sub-collection
//                   "resource/{value}/Things" lists the Things that refer to the value); numbers
//                   compare by value. "Is…/Check…/Authorize…" routes answer whether such items
//                   exist (a Check… with 404 when not).
//                   A version check CheckXImport (If-None-Match) answers 304 when what ImportX stored
//                   names that version.
//   DELETE          removes the items the path or query names: 204, or 404 when there is none.
// The token endpoint (…/connect/token) is a plain stand-in: it hands out a random bearer token; every
// other route wants an Authorization header.
using System.Net;
using System.Text.Json;
using System.Text.Json.Nodes;
using System.Text.RegularExpressions;
using Microsoft.AspNetCore.Builder;
using Microsoft.AspNetCore.Hosting;
using Microsoft.AspNetCore.Http;
using Microsoft.Extensions.Logging;

namespace AltevoServices;

public sealed class AltevoServer : IAsyncDisposable
{
    private sealed class Item
    {
        public JsonObject Data = new();
        public readonly HashSet<string> Keys = new(StringComparer.OrdinalIgnoreCase);
        public readonly HashSet<string> Refs = new(StringComparer.OrdinalIgnoreCase);
        public byte[] Content;
        public string ContentType;
        public bool Uploaded;
        public string Route; // the route word it was stored under, e.g. ImportBuiltInRoles
    }

    private static readonly HashSet<string> IdentityNames = new(StringComparer.OrdinalIgnoreCase)
        { "id", "code", "number", "name", "userName", "clientId", "path", "externalId", "identifier", "token" };
    // 011's Permission values by name (a permission check asks by name, the sets store the numbers)
    private static readonly Dictionary<string, int> Permissions = new(StringComparer.OrdinalIgnoreCase)
        { ["Create"] = 1, ["Read"] = 2, ["Update"] = 4, ["Delete"] = 8, ["Execute"] = 16, ["APICall"] = 32 };
    private static readonly Regex Word = new("^[A-Za-z][A-Za-z_-]*$");
    private static readonly Regex Version = new("^v[0-9]+$", RegexOptions.IgnoreCase);
    private static readonly Regex Key = new("^([Bb]y|Of)[A-Z]");

    private readonly Dictionary<string, List<Item>> store = new(StringComparer.OrdinalIgnoreCase);
    private readonly WebApplication app;

    public string BaseUrl { get; }

    /// <summary>Tokens the token endpoint handed out.</summary>
    public HashSet<string> IssuedTokens { get; } = new();

    private AltevoServer(WebApplication app, string baseUrl) { this.app = app; BaseUrl = baseUrl; }

    /// <summary>Starts listening on http://127.0.0.1:port/ (port 0: a free one).</summary>
    public static async Task<AltevoServer> StartAsync(int port = 0)
    {
        var builder = WebApplication.CreateSlimBuilder();
        builder.Logging.ClearProviders();
        builder.WebHost.UseUrls($"http://127.0.0.1:{port}");
        var app = builder.Build();
        AltevoServer server = null;
        app.Run(ctx => server.HandleAsync(ctx));
        await app.StartAsync();
        string url = app.Urls.First().TrimEnd('/') + "/";
        server = new AltevoServer(app, url);
        return server;
    }

    /// <summary>Completes when the host is told to stop (SIGTERM, Ctrl+C).</summary>
    public Task WaitForShutdownAsync() => app.WaitForShutdownAsync();

    public async ValueTask DisposeAsync() => await app.DisposeAsync();

    private async Task HandleAsync(HttpContext ctx)
    {
        var req = ctx.Request;
        var segs = req.Path.Value.Trim('/').Split('/', StringSplitOptions.RemoveEmptyEntries).Select(Uri.UnescapeDataString).ToList();
        if (segs.Count >= 2 && segs[^2].Equals("connect", StringComparison.OrdinalIgnoreCase) && segs[^1].Equals("token", StringComparison.OrdinalIgnoreCase))
        {
            string token = Guid.NewGuid().ToString("N");
            lock (store) IssuedTokens.Add(token);
            await Json(ctx, 200, new JsonObject { ["access_token"] = token, ["token_type"] = "Bearer", ["expires_in"] = 3600 });
            return;
        }
        if (segs.Count > 0 && segs[0].StartsWith("health", StringComparison.OrdinalIgnoreCase))
        {
            await ctx.Response.WriteAsync("Healthy");
            return;
        }
        if (!req.Headers.ContainsKey("Authorization"))
        {
            ctx.Response.StatusCode = 401;
            return;
        }
        if (segs.Count > 0 && segs[0].Equals("api", StringComparison.OrdinalIgnoreCase)) segs.RemoveAt(0);
        if (segs.Count > 0 && Version.IsMatch(segs[0])) segs.RemoveAt(0);
        if (segs.Count == 0) { ctx.Response.StatusCode = 404; return; }

        var query = req.Query.Where(q => !q.Key.Equals("Offset", StringComparison.OrdinalIgnoreCase) && !q.Key.Equals("Limit", StringComparison.OrdinalIgnoreCase))
            .ToDictionary(q => q.Key, q => q.Value.ToString(), StringComparer.OrdinalIgnoreCase);
        JsonNode body = null;
        byte[] content = null;
        string contentType = null;
        if (req.HasFormContentType)
        {
            var form = await req.ReadFormAsync();
            var o = new JsonObject();
            foreach (var f in form) o[f.Key] = f.Value.ToString();
            foreach (var upload in form.Files)
            {
                using var ms = new MemoryStream();
                await upload.CopyToAsync(ms);
                content = ms.ToArray();
                contentType = upload.ContentType;
                o["fileName"] = upload.FileName;
                o["fileSize"] = content.Length;
                o["uploadedBytes"] = content.Length;
            }
            body = o;
        }
        else if (req.ContentLength > 0 || req.Headers.TransferEncoding.Count > 0)
        {
            string text = await new StreamReader(req.Body).ReadToEndAsync();
            if (text.Length > 0)
            {
                try { body = JsonNode.Parse(text); } catch (JsonException) { body = JsonValue.Create(text); }
            }
        }

        int status = 200;
        JsonNode reply = null;
        Item file = null;
        lock (store)
        {
            // resource, sub-collections "resource/{value}/things", the values and the words of the path
            string coll = segs[0];
            var values = new List<string>();
            var words = new List<string>();
            string lastValue = null, parent = null, child = null;
            bool namesNext = false;
            for (int k = 1; k < segs.Count; k++)
            {
                string s = segs[k];
                bool known = Items(coll).Any(i => Refers(i, s));
                // "byCode/XXX", "{code}/byCode", "OfFile/{id}": the segment names a value, whatever its letters
                bool keyed = Key.IsMatch(segs[k - 1]) || (k + 2 == segs.Count && Key.IsMatch(segs[k + 1]));
                bool word = Word.IsMatch(s) && !known && !namesNext && !keyed;
                namesNext = false;
                if (word)
                {
                    // "resource/{value}/things" and "resource/{value}/Part/{name}/…" are sub-collections of that item
                    // ("…/Things/Verb" ends in a route word; "Address", "PublishEss" are no plurals)
                    bool part = k + 1 < segs.Count && Word.IsMatch(segs[k + 1]) && !Items(coll).Any(i => Refers(i, segs[k + 1])) && !Key.IsMatch(s);
                    bool plural = s.Length > 3 && s.EndsWith("s", StringComparison.OrdinalIgnoreCase) && !s.EndsWith("ss", StringComparison.OrdinalIgnoreCase);
                    if (lastValue != null && (plural || part))
                    {
                        coll = $"{coll}/{lastValue}/{s}";
                        values.Remove(lastValue);
                        (parent, child) = (lastValue, s);
                        lastValue = null;
                        namesNext = part && !plural;
                    }
                    else words.Add(s);
                }
                else { values.Add(s); lastValue = s; }
            }
            var items = Items(coll);
            string method = req.Method;
            string verb = words.LastOrDefault() ?? "";

            if (Regex.IsMatch(verb, "^(Is|Check|Authorize)", RegexOptions.IgnoreCase) && (HttpMethods.IsGet(method) || HttpMethods.IsPost(method)))
            {
                // a check: do stored items refer to everything the request names? The authorization
                // routes look through every resource (role assignments, role authorizations …) and
                // answer with an authorization result, 403 for a refused Authorize…; the others with true/false.
                var asked = values.Concat(query.Values).ToList();
                if (body is JsonObject bq)
                    asked.AddRange(bq.Where(p => p.Value is JsonValue).Select(p => p.Value.ToString()));
                // a version check (If-None-Match: "v"): 304 when a stored item names that version too
                string version = req.Headers.IfNoneMatch.ToString().Trim('"');
                if (version.Length > 0) asked.Add(version);
                bool authorization = segs[0].Equals("Authorization", StringComparison.OrdinalIgnoreCase);
                bool any;
                if (version.Length > 0)
                {
                    // CheckXImport compares with what ImportX stored (plural forms aside: the routes
                    // say RightObjects and RightsObjects for the same thing)
                    static string Subject(string w) => Regex.Replace(Regex.Replace(w ?? "", "^Check|^Import|Import$", "", RegexOptions.IgnoreCase), "s", "", RegexOptions.IgnoreCase);
                    any = items.Any(i => i.Route != null && i.Route.StartsWith("Import", StringComparison.OrdinalIgnoreCase)
                        && string.Equals(Subject(i.Route), Subject(verb), StringComparison.OrdinalIgnoreCase) && asked.All(v => Refers(i, v)));
                    status = any ? 304 : 200;
                    goto Send;
                }
                if (!authorization)
                {
                    // a check of the path's items ("Folders/{id}/DocumentPermissions/CheckPermission"): the query narrows as in a list,
                    // an asked permission ("?permission=Delete") only where a stored set lists its number (011's Permission)
                    any = items.Any(i => values.All(v => Refers(i, v)) && query.All(q => !q.Key.Equals("permission", StringComparison.OrdinalIgnoreCase) ? Fits(i, q.Key, q.Value)
                        : Permissions.TryGetValue(q.Value, out var n) && Contains(i.Data, n.ToString())));
                    status = any ? 200 : 404;
                    reply = JsonValue.Create(any);
                    goto Send;
                }
                any = store.Where(s => !s.Key.Equals(segs[0], StringComparison.OrdinalIgnoreCase)).SelectMany(s => s.Value).Any(i => asked.All(v => Refers(i, v)));
                status = any || !verb.StartsWith("Authorize", StringComparison.OrdinalIgnoreCase) ? 200 : 403;
                reply = new JsonObject { ["accessGranted"] = any, ["reason"] = any ? "granted" : "no stored assignment names " + string.Join(", ", asked) };
                goto Send;
            }
            var named = values.Count == 0 ? new List<Item>() : items.Where(i => values.All(v => Names(i, v))).ToList();
            if (named.Count == 0 && values.Count > 0 && HttpMethods.IsGet(method) && words.Count == 0)
                named = store.Values.SelectMany(l => l).Where(i => values.All(v => Names(i, v))).ToList();
            if (HttpMethods.IsGet(method))
            {
                if (named.Count > 0)
                {
                    var it = named[0];
                    // a download: a stored file's bytes where the path ends at its id or path
                    if (it.Content != null && !it.Uploaded && Names(it, segs[^1]))
                    {
                        file = it;
                        goto Send;
                    }
                    status = 200; reply = Both(it);
                    goto Send;
                }
                var source = items.Count == 0 && parent != null ? Items(child).Where(i => Refers(i, parent)).ToList() : items;
                var list = source.Where(i => values.All(v => Refers(i, v)) && query.All(q => Fits(i, q.Key, q.Value))).ToList();
                if (values.Count > 0 && list.Count == 0 && !verb.StartsWith("Get", StringComparison.OrdinalIgnoreCase))
                {
                    status = 404;
                    goto Send;
                }
                int offset = int.TryParse(req.Query["Offset"], out var o) ? o : 0;
                int limit = int.TryParse(req.Query["Limit"], out var l) ? l : int.MaxValue;
                var found = list.Skip(offset).Take(limit).ToList();
                status = 200;
                reply = found.Count == 1 ? Both(found[0]) : new JsonObject { ["items"] = new JsonArray(found.Select(i => i.Data.DeepClone()).ToArray()), ["totalCount"] = list.Count };
                goto Send;
            }
            if (HttpMethods.IsDelete(method))
            {
                var gone = values.Count > 0 ? named : items.Where(i => query.Count > 0 && query.Any(q => Refers(i, q.Value)) && query.All(q => Fits(i, q.Key, q.Value))).ToList();
                if (values.Count > 0 && gone.Count == 0)
                    gone = items.Where(i => values.All(v => Refers(i, v))).ToList();
                if (gone.Count == 0) { status = 404; goto Send; }
                items.RemoveAll(gone.Contains);
                status = 204;
                goto Send;
            }
            // POST, PUT, PATCH
            Item target = named.FirstOrDefault();
            if (target == null && body is JsonObject bo && Id(bo) is string bid)
                target = items.FirstOrDefault(i => Names(i, bid));
            if (target == null)
            {
                target = new Item { Route = verb };
                items.Add(target);
                foreach (var v in values) target.Keys.Add(v);
                foreach (var q in query) { target.Refs.Add(q.Value); target.Refs.Add(q.Key + "=" + q.Value); }
            }
            if (body is JsonObject obj)
            {
                foreach (var p in obj.ToList())
                {
                    if (p.Key.Equals("id", StringComparison.OrdinalIgnoreCase) && Id(obj) == null && Id(target.Data) != null)
                        continue; // an update without an id keeps the item's id
                    target.Data[KeyOf(target.Data, p.Key)] = p.Value?.DeepClone();
                }
            }
            else if (body != null)
                target.Data["value"] = body.DeepClone();
            // a new item gets a generated id; one the request names by a number (a record number of
            // the caller's own database in the path or query, published into a data model) gets a
            // data-service id {modelId, recordId}, the model's id made from the resource name
            bool numbered = values.Concat(query.Values).Any(v => Number(v, out _));
            if (Id(target.Data) == null)
                target.Data[KeyOf(target.Data, "id")] = numbered
                    ? new JsonObject { ["modelId"] = new Guid(System.Security.Cryptography.MD5.HashData(System.Text.Encoding.UTF8.GetBytes(segs[0].ToLowerInvariant()))).ToString(), ["recordId"] = Guid.NewGuid().ToString() }
                    : Guid.NewGuid().ToString();
            if (content != null) { target.Content = content; target.ContentType = contentType; target.Uploaded = true; target.Data["uploadId"] = Id(target.Data); }
            else if (target.Content == null)
            {
                // an item made from an upload (its path or body names the upload's id) takes the upload's bytes
                var from = store.Values.SelectMany(l => l).FirstOrDefault(i => i.Content != null && Id(i.Data) is string uid && (target.Keys.Contains(uid) || target.Data.Any(p => p.Value is JsonValue && Same(p.Value, uid))));
                if (from != null) { target.Content = from.Content; target.ContentType = from.ContentType; }
            }
            reply = segs[0].Equals("Dispatches", StringComparison.OrdinalIgnoreCase) ? JsonValue.Create(true) : target.Data.DeepClone();
        }
    Send:
        ctx.Response.StatusCode = status;
        if (file != null)
        {
            ctx.Response.ContentType = file.ContentType ?? "application/octet-stream";
            ctx.Response.Headers.ETag = $"\"{Id(file.Data)}\"";
            await ctx.Response.Body.WriteAsync(file.Content);
        }
        else if (reply != null)
        {
            ctx.Response.ContentType = "application/json";
            await ctx.Response.WriteAsync(reply?.ToJsonString() ?? "null");
        }
    }

    /// <summary>
    /// One item answers in both shapes a caller may read: the item's own fields, and a one-item
    /// page {items,totalCount} (the routes do not tell which of the two the caller wants).
    /// </summary>
    private static JsonObject Both(Item i)
    {
        var o = (JsonObject)i.Data.DeepClone();
        foreach (var k in o.Select(p => p.Key).Where(k => k.Equals("items", StringComparison.OrdinalIgnoreCase) || k.Equals("totalCount", StringComparison.OrdinalIgnoreCase)).ToList())
            o.Remove(k); // the page's fields win over an item's own of the same name
        o["items"] = new JsonArray(i.Data.DeepClone());
        o["totalCount"] = 1;
        return o;
    }

    private List<Item> Items(string coll)
    {
        if (!store.TryGetValue(coll, out var list)) store[coll] = list = new List<Item>();
        return list;
    }

    /// <summary>The object's own spelling of a field name (JSON binding matches names ignoring case), else the name.</summary>
    private static string KeyOf(JsonObject o, string name) =>
        o.Select(p => p.Key).FirstOrDefault(k => k.Equals(name, StringComparison.OrdinalIgnoreCase)) ?? name;

    private static string Id(JsonObject o)
    {
        foreach (var p in o.Where(x => x.Key.Equals("id", StringComparison.OrdinalIgnoreCase)))
        {
            // a data-service id {modelId, recordId} is named by its record id
            var n = p.Value is JsonObject c ? c[KeyOf(c, "recordId")] : p.Value;
            string s = n is JsonValue v ? v.ToString() : null;
            if (!(string.IsNullOrEmpty(s) || s == Guid.Empty.ToString() || s == "0")) return s;
        }
        return null;
    }

    /// <summary>The item is the one this value names: its id, code, name, number … or a path key it was stored under.</summary>
    private static bool Names(Item i, string v) =>
        i.Keys.Contains(v) || i.Data.Any(p => IdentityNames.Contains(p.Key) && Same(p.Value, v)) || string.Equals(Id(i.Data), v, StringComparison.OrdinalIgnoreCase);

    /// <summary>The item names or refers to this value anywhere in its top-level fields or nested objects.</summary>
    private static bool Refers(Item i, string v) =>
        i.Keys.Contains(v) || i.Refs.Contains(v) || Contains(i.Data, v);

    /// <summary>A query argument narrows a list only where the item has that field or was stored with that argument.</summary>
    private static bool Fits(Item i, string key, string v)
    {
        var p = i.Data.FirstOrDefault(x => x.Key.Equals(key, StringComparison.OrdinalIgnoreCase));
        if (p.Key != null) return p.Value is JsonValue ? Same(p.Value, v) : Contains(p.Value, v);
        if (i.Refs.Any(r => r.StartsWith(key + "=", StringComparison.OrdinalIgnoreCase))) return i.Refs.Contains(key + "=" + v);
        return true;
    }

    private static bool Contains(JsonNode n, string v) => n switch
    {
        JsonObject o => o.Any(p => Contains(p.Value, v)),
        JsonArray a => a.Any(x => Contains(x, v)),
        JsonValue _ => Same(n, v),
        _ => false
    };

    private static bool Same(JsonNode n, string v) =>
        n is JsonValue && (string.Equals(n.ToString(), v, StringComparison.OrdinalIgnoreCase)
            || (n.GetValueKind() == JsonValueKind.Number && Number(n.ToString(), out var a) && Number(v, out var b) && a == b));

    private static bool Number(string s, out decimal d) =>
        decimal.TryParse(s, System.Globalization.NumberStyles.Float, System.Globalization.CultureInfo.InvariantCulture, out d);


    private static Task Json(HttpContext ctx, int status, JsonNode node)
    {
        ctx.Response.StatusCode = status;
        ctx.Response.ContentType = "application/json";
        return ctx.Response.WriteAsync(node.ToJsonString());
    }
}
