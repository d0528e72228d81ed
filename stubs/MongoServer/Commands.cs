// Part of the MongoDB stand-in: the commands, kept in memory under one lock.
using MongoDB.Bson;

namespace MongoServer;

public partial class InMemoryMongoServer
{
    private class Collection
    {
        public List<BsonDocument> Docs = new();
        public List<BsonDocument> Indexes = new() { new BsonDocument { { "v", 2 }, { "key", new BsonDocument("_id", 1) }, { "name", "_id_" } } };
    }

    private readonly object _sync = new();
    private readonly Dictionary<string, Dictionary<string, Collection>> _dbs = new();
    private readonly Dictionary<long, (string Ns, Queue<BsonDocument> Left)> _cursors = new();
    private long _cursorId;

    private BsonDocument Execute(string db, BsonDocument cmd, int connectionId)
    {
        var name = cmd.GetElement(0).Name;
        lock (_sync)
        {
            try
            {
                return Run(db, name, cmd, connectionId);
            }
            catch (Exception e)
            {
                // Every exception thrown by a command comes back as the one error code 8000 named
                // InternalError. MongoDB instead answers each failure with its own code.
                return Error(8000, e.Message, "InternalError");
            }
        }
    }

    private static BsonDocument Ok(BsonDocument doc = null)
    {
        doc ??= new BsonDocument();
        doc["ok"] = 1.0;
        return doc;
    }

    private static BsonDocument Error(int code, string message, string codeName)
        => new() { { "ok", 0.0 }, { "errmsg", message }, { "code", code }, { "codeName", codeName } };

    private Dictionary<string, Collection> Db(string db)
    {
        if (!_dbs.TryGetValue(db, out var d)) _dbs[db] = d = new();
        return d;
    }

    private Collection Coll(string db, string name, bool create = true)
    {
        var d = Db(db);
        if (!d.TryGetValue(name, out var c) && create) d[name] = c = new Collection();
        return c;
    }

    private BsonDocument Run(string db, string name, BsonDocument cmd, int connectionId)
    {
        switch (name)
        {
            case "hello":
            case "isMaster":
            case "ismaster":
                return Ok(new BsonDocument
                {
                    { name == "hello" ? "isWritablePrimary" : "ismaster", true }, { "helloOk", true },
                    { "maxBsonObjectSize", 16 * 1024 * 1024 }, { "maxMessageSizeBytes", 48000000 },
                    { "maxWriteBatchSize", 100000 }, { "localTime", DateTime.UtcNow },
                    { "logicalSessionTimeoutMinutes", 30 }, { "connectionId", connectionId },
                    { "minWireVersion", 0 }, { "maxWireVersion", 21 }, { "readOnly", false }
                });
            case "buildInfo":
            case "buildinfo":
                // The version is fixed at 7.0.0 here, whereas a MongoDB server reports its real
                // build.
                return Ok(new BsonDocument { { "version", "7.0.0" }, { "versionArray", new BsonArray { 7, 0, 0, 0 } } });
            // The transaction commands succeed without doing anything, so writes made in a
            // transaction apply at once and abortTransaction undoes none of them. MongoDB discards
            // an aborted transaction's writes.
            case "ping":
            case "endSessions":
            case "killSessions":
            case "commitTransaction":
            case "abortTransaction":
                return Ok();
            case "listDatabases":
                return Ok(new BsonDocument { { "databases", new BsonArray(_dbs.Keys.Select(k => new BsonDocument { { "name", k }, { "sizeOnDisk", 0 }, { "empty", false } })) }, { "totalSize", 0 } });
            case "dropDatabase":
                _dbs.Remove(db);
                return Ok();
            case "create":
                if (Db(db).ContainsKey(cmd[0].AsString)) return Error(48, $"Collection {db}.{cmd[0].AsString} already exists.", "NamespaceExists");
                // Options such as capped or validator are ignored in this stub, while MongoDB
                // applies them when it creates the collection.
                Coll(db, cmd[0].AsString);
                return Ok();
            case "drop":
                Db(db).Remove(cmd[0].AsString);
                return Ok();
            case "listCollections":
            {
                var filter = cmd.GetValue("filter", new BsonDocument()).AsBsonDocument;
                var items = Db(db).Keys.Select(k => new BsonDocument { { "name", k }, { "type", "collection" }, { "options", new BsonDocument() }, { "info", new BsonDocument("readOnly", false) } })
                    .Where(d => Matches(d, filter)).ToList();
                return CursorReply($"{db}.$cmd.listCollections", items, cmd, "firstBatch");
            }
            case "listIndexes":
            {
                var c = Coll(db, cmd[0].AsString, false);
                if (c == null) return Error(26, "ns does not exist", "NamespaceNotFound");
                return CursorReply($"{db}.{cmd[0].AsString}", c.Indexes.Select(i => i.DeepClone().AsBsonDocument).ToList(), cmd, "firstBatch");
            }
            case "createIndexes":
            {
                var created = !Db(db).ContainsKey(cmd[0].AsString);
                var c = Coll(db, cmd[0].AsString);
                var before = c.Indexes.Count;
                foreach (BsonDocument index in cmd["indexes"].AsBsonArray)
                {
                    // An index whose name already exists is skipped even when its keys differ,
                    // where MongoDB fails with an index spec conflict.
                    if (c.Indexes.Any(i => i["name"] == index["name"])) continue;
                    var keys = index["key"].AsBsonDocument.Names.ToList();
                    if (index.GetValue("unique", false).ToBoolean() && c.Docs.GroupBy(d => new BsonArray(keys.Select(k => First(d, k))).ToJson()).Any(g => g.Count() > 1))
                        return Error(11000, $"E11000 duplicate key error index: {index["name"]}", "DuplicateKey");
                    c.Indexes.Add(index);
                }
                return Ok(new BsonDocument { { "createdCollectionAutomatically", created }, { "numIndexesBefore", before }, { "numIndexesAfter", c.Indexes.Count } });
            }
            case "dropIndexes":
            {
                var c = Coll(db, cmd[0].AsString, false);
                // A missing collection or an index name that is not there still gives ok here.
                // MongoDB answers NamespaceNotFound or IndexNotFound instead. An index given as a
                // key document matches no name, so nothing is dropped.
                if (c != null) c.Indexes.RemoveAll(i => i["name"] != "_id_" && (cmd["index"] == "*" || i["name"] == cmd["index"]));
                return Ok();
            }
            case "insert":
                return Insert(Coll(db, cmd[0].AsString), cmd);
            case "find":
            {
                var c = Coll(db, cmd[0].AsString, false);
                var docs = Query(c, cmd.GetValue("filter", new BsonDocument()).AsBsonDocument, cmd.GetValue("sort", null) as BsonDocument);
                if (cmd.Contains("skip")) docs = docs.Skip(cmd["skip"].ToInt32());
                if (cmd.Contains("limit") && cmd["limit"].ToInt32() != 0) docs = docs.Take(Math.Abs(cmd["limit"].ToInt32()));
                var projection = cmd.GetValue("projection", null) as BsonDocument;
                var list = docs.Select(d => projection == null ? d.DeepClone().AsBsonDocument : Project(d, projection)).ToList();
                return CursorReply($"{db}.{cmd[0].AsString}", list, cmd, "firstBatch");
            }
            case "getMore":
            {
                var id = cmd[0].ToInt64();
                if (!_cursors.TryGetValue(id, out var cursor)) return Error(43, "cursor id not found", "CursorNotFound");
                var size = cmd.Contains("batchSize") ? cmd["batchSize"].ToInt32() : int.MaxValue;
                var batch = new BsonArray();
                while (batch.Count < size && cursor.Left.Count > 0) batch.Add(cursor.Left.Dequeue());
                if (cursor.Left.Count == 0) { _cursors.Remove(id); id = 0; }
                return Ok(new BsonDocument("cursor", new BsonDocument { { "id", id }, { "ns", cursor.Ns }, { "nextBatch", batch } }));
            }
            case "killCursors":
                foreach (var id in cmd["cursors"].AsBsonArray) _cursors.Remove(id.ToInt64());
                // Every id sent is reported as killed, unknown ones included, unlike MongoDB,
                // which lists unknown ids in cursorsNotFound.
                return Ok(new BsonDocument { { "cursorsKilled", cmd["cursors"] }, { "cursorsNotFound", new BsonArray() }, { "cursorsAlive", new BsonArray() }, { "cursorsUnknown", new BsonArray() } });
            case "update":
                return Update(Coll(db, cmd[0].AsString), cmd);
            case "delete":
            {
                var c = Coll(db, cmd[0].AsString, false);
                var n = 0;
                foreach (BsonDocument d in cmd["deletes"].AsBsonArray)
                {
                    if (c == null) break;
                    var hits = c.Docs.Where(x => Matches(x, d["q"].AsBsonDocument)).ToList();
                    if (d.GetValue("limit", 0).ToInt32() == 1) hits = hits.Take(1).ToList();
                    foreach (var h in hits) c.Docs.Remove(h);
                    n += hits.Count;
                }
                return Ok(new BsonDocument("n", n));
            }
            case "findAndModify":
            case "findandmodify":
                return FindAndModify(Coll(db, cmd[0].AsString), cmd);
            case "count":
            {
                var docs = Query(Coll(db, cmd[0].AsString, false), cmd.GetValue("query", new BsonDocument()) as BsonDocument ?? new BsonDocument(), null);
                if (cmd.Contains("skip")) docs = docs.Skip(cmd["skip"].ToInt32());
                if (cmd.Contains("limit") && cmd["limit"].ToInt32() != 0) docs = docs.Take(Math.Abs(cmd["limit"].ToInt32()));
                return Ok(new BsonDocument("n", docs.Count()));
            }
            case "distinct":
            {
                var docs = Query(Coll(db, cmd[0].AsString, false), cmd.GetValue("query", new BsonDocument()) as BsonDocument ?? new BsonDocument(), null);
                var values = new BsonArray();
                foreach (var v in docs.SelectMany(d => Candidates(d, cmd["key"].AsString)))
                    if (!values.Any(x => Same(x, v))) values.Add(v);
                return Ok(new BsonDocument("values", values));
            }
            case "aggregate":
            {
                var c = Coll(db, cmd[0].IsString ? cmd[0].AsString : "", false);
                var docs = Aggregate(db, c?.Docs.Select(d => d.DeepClone().AsBsonDocument) ?? Enumerable.Empty<BsonDocument>(), cmd["pipeline"].AsBsonArray);
                return CursorReply($"{db}.{cmd[0]}", docs.ToList(), cmd.GetValue("cursor", new BsonDocument()).AsBsonDocument, "firstBatch");
            }
            default:
                return Error(59, $"no such command: '{name}'", "CommandNotFound");
        }
    }

    private BsonDocument CursorReply(string ns, List<BsonDocument> docs, BsonDocument options, string batchName)
    {
        // A batchSize of 0 here puts every document in the first batch, where MongoDB returns an
        // empty first batch and keeps a cursor open.
        var size = options.Contains("batchSize") && options["batchSize"].ToInt32() > 0 && !options.GetValue("singleBatch", false).ToBoolean()
            ? options["batchSize"].ToInt32() : int.MaxValue;
        long id = 0;
        if (docs.Count > size)
        {
            id = ++_cursorId;
            // Cursors here never time out; they stay until drained by getMore or killed, whereas
            // MongoDB closes idle cursors after a timeout.
            _cursors[id] = (ns, new Queue<BsonDocument>(docs.Skip(size)));
        }
        return Ok(new BsonDocument("cursor", new BsonDocument { { "id", id }, { "ns", ns }, { batchName, new BsonArray(docs.Take(size)) } }));
    }

    private IEnumerable<BsonDocument> Query(Collection c, BsonDocument filter, BsonDocument sort)
    {
        if (c == null) return Enumerable.Empty<BsonDocument>();
        var hits = c.Docs.Where(d => Matches(d, filter)).ToList();
        return sort == null ? hits : Sort(hits, sort);
    }

    private static IEnumerable<BsonDocument> Sort(IEnumerable<BsonDocument> docs, BsonDocument sort)
    {
        var list = docs.ToList();
        list.Sort((a, b) =>
        {
            foreach (var key in sort)
            {
                var r = Compare(First(a, key.Name), First(b, key.Name)) * (key.Value.ToInt32() < 0 ? -1 : 1);
                if (r != 0) return r;
            }
            return 0;
        });
        return list;
    }

    private BsonDocument Insert(Collection c, BsonDocument cmd)
    {
        var n = 0;
        var errors = new BsonArray();
        var ordered = cmd.GetValue("ordered", true).ToBoolean();
        var docs = cmd["documents"].AsBsonArray;
        for (var i = 0; i < docs.Count; i++)
        {
            var doc = docs[i].AsBsonDocument;
            if (!doc.Contains("_id")) doc.InsertAt(0, new BsonElement("_id", ObjectId.GenerateNewId()));
            var clash = UniqueClash(c, doc, null);
            if (clash != null)
            {
                errors.Add(new BsonDocument { { "index", i }, { "code", 11000 }, { "errmsg", $"E11000 duplicate key error index: {clash}" } });
                if (ordered) break;
                continue;
            }
            c.Docs.Add(doc);
            n++;
        }
        var reply = new BsonDocument("n", n);
        if (errors.Count > 0) reply["writeErrors"] = errors;
        return Ok(reply);
    }

    /// <summary>Name of a unique index the document would break, or null.</summary>
    private static string UniqueClash(Collection c, BsonDocument doc, BsonDocument self)
    {
        foreach (var index in c.Indexes.Where(i => i["name"] == "_id_" || i.GetValue("unique", false).ToBoolean()))
        {
            var keys = index["key"].AsBsonDocument.Names.ToList();
            if (c.Docs.Any(o => !ReferenceEquals(o, self) && keys.All(k => Same(First(o, k), First(doc, k)))))
                return index["name"].AsString;
        }
        return null;
    }

    private BsonDocument Update(Collection c, BsonDocument cmd)
    {
        int n = 0, modified = 0;
        var upserted = new BsonArray();
        var errors = new BsonArray();
        var updates = cmd["updates"].AsBsonArray;
        // Every update in the command runs even after a write error, whatever "ordered" says,
        // whereas MongoDB stops an ordered batch at its first error.
        for (var i = 0; i < updates.Count; i++)
        {
            var u = updates[i].AsBsonDocument;
            var hits = c.Docs.Where(d => Matches(d, u["q"].AsBsonDocument)).ToList();
            if (!u.GetValue("multi", false).ToBoolean()) hits = hits.Take(1).ToList();
            if (hits.Count == 0 && u.GetValue("upsert", false).ToBoolean())
            {
                var doc = Upsert(c, u["q"].AsBsonDocument, u["u"].AsBsonDocument);
                upserted.Add(new BsonDocument { { "index", i }, { "_id", doc["_id"] } });
                n++;
                continue;
            }
            foreach (var hit in hits)
            {
                var updated = ApplyUpdate(hit, u["u"].AsBsonDocument, false);
                var clash = UniqueClash(c, updated, hit);
                if (clash != null) { errors.Add(new BsonDocument { { "index", i }, { "code", 11000 }, { "errmsg", $"E11000 duplicate key error index: {clash}" } }); continue; }
                n++;
                if (!updated.Equals(hit)) modified++;
                c.Docs[c.Docs.IndexOf(hit)] = updated;
            }
        }
        var reply = new BsonDocument { { "n", n }, { "nModified", modified } };
        if (upserted.Count > 0) reply["upserted"] = upserted;
        if (errors.Count > 0) reply["writeErrors"] = errors;
        return Ok(reply);
    }

    private BsonDocument Upsert(Collection c, BsonDocument query, BsonDocument update)
    {
        var seed = new BsonDocument();
        foreach (var e in query)
            if (!e.Name.StartsWith("$") && !(e.Value is BsonDocument d && d.ElementCount > 0 && d.GetElement(0).Name.StartsWith("$")))
                SetPath(seed, e.Name, e.Value);
            else if (e.Value is BsonDocument eq && eq.Contains("$eq"))
                SetPath(seed, e.Name, eq["$eq"]);
        var doc = ApplyUpdate(seed, update, true);
        if (!doc.Contains("_id")) doc.InsertAt(0, new BsonElement("_id", ObjectId.GenerateNewId()));
        // An upserted document is added with no unique-index check, so an upsert can store a
        // duplicate key that MongoDB would reject with error 11000.
        c.Docs.Add(doc);
        return doc;
    }

    private BsonDocument FindAndModify(Collection c, BsonDocument cmd)
    {
        var hits = Query(c, cmd.GetValue("query", new BsonDocument()).AsBsonDocument, cmd.GetValue("sort", null) as BsonDocument).Take(1).ToList();
        var fields = cmd.GetValue("fields", null) as BsonDocument;
        BsonDocument Shape(BsonDocument d) => d == null ? null : fields == null ? d.DeepClone().AsBsonDocument : Project(d, fields);
        var hit = hits.FirstOrDefault();
        if (cmd.GetValue("remove", false).ToBoolean())
        {
            if (hit != null) c.Docs.Remove(hit);
            return Ok(new BsonDocument { { "lastErrorObject", new BsonDocument("n", hit == null ? 0 : 1) }, { "value", (BsonValue)Shape(hit) ?? BsonNull.Value } });
        }
        var update = cmd["update"].AsBsonDocument;
        var returnNew = cmd.GetValue("new", false).ToBoolean();
        if (hit == null)
        {
            if (!cmd.GetValue("upsert", false).ToBoolean())
                return Ok(new BsonDocument { { "lastErrorObject", new BsonDocument { { "n", 0 }, { "updatedExisting", false } } }, { "value", BsonNull.Value } });
            var doc = Upsert(c, cmd.GetValue("query", new BsonDocument()).AsBsonDocument, update);
            return Ok(new BsonDocument { { "lastErrorObject", new BsonDocument { { "n", 1 }, { "updatedExisting", false }, { "upserted", doc["_id"] } } }, { "value", returnNew ? Shape(doc) : BsonNull.Value } });
        }
        var updated = ApplyUpdate(hit, update, false);
        var clash = UniqueClash(c, updated, hit);
        if (clash != null) return Error(11000, $"E11000 duplicate key error index: {clash}", "DuplicateKey");
        c.Docs[c.Docs.IndexOf(hit)] = updated;
        return Ok(new BsonDocument { { "lastErrorObject", new BsonDocument { { "n", 1 }, { "updatedExisting", true } } }, { "value", Shape(returnNew ? updated : hit) } });
    }
}
