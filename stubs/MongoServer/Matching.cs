// Part of the MongoDB stand-in: query filters, update operators, projections and the
// aggregation stages the driver's LINQ and count calls and 060's lookup joins send.
using System.Text.RegularExpressions;
using MongoDB.Bson;

namespace MongoServer;

public partial class InMemoryMongoServer
{
    // ---------- paths and values ----------

    /// <summary>The values at a dotted path; arrays on the way are walked into.</summary>
    private static List<BsonValue> Values(BsonValue current, string path)
    {
        var result = new List<BsonValue>();
        Walk(current, path.Split('.'), 0, result);
        return result;
    }

    private static void Walk(BsonValue current, string[] parts, int i, List<BsonValue> result)
    {
        if (i == parts.Length) { result.Add(current); return; }
        if (current is BsonDocument doc)
        {
            if (doc.TryGetValue(parts[i], out var next)) Walk(next, parts, i + 1, result);
        }
        else if (current is BsonArray array)
        {
            if (int.TryParse(parts[i], out var index)) { if (index < array.Count) Walk(array[index], parts, i + 1, result); }
            else foreach (var item in array) if (item is BsonDocument) Walk(item, parts, i, result);
        }
    }

    /// <summary>Values plus the elements of array values, as MongoDB matches them.</summary>
    private static List<BsonValue> Candidates(BsonValue doc, string path)
    {
        var values = Values(doc, path);
        return values.Concat(values.OfType<BsonArray>().SelectMany(a => a)).ToList();
    }

    private static BsonValue First(BsonValue doc, string path) => Values(doc, path).FirstOrDefault() ?? BsonNull.Value;

    private static bool IsNumber(BsonValue v) => v.IsInt32 || v.IsInt64 || v.IsDouble || v.IsDecimal128;

    private static bool Same(BsonValue a, BsonValue b)
    {
        if (IsNumber(a) && IsNumber(b)) return a.ToDecimal() == b.ToDecimal();
        return a.Equals(b);
    }

    private static int Compare(BsonValue a, BsonValue b)
    {
        if (IsNumber(a) && IsNumber(b)) return a.ToDecimal().CompareTo(b.ToDecimal());
        return a.CompareTo(b);
    }

    private static bool Comparable(BsonValue a, BsonValue b) => (IsNumber(a) && IsNumber(b)) || a.BsonType == b.BsonType;

    private static void SetPath(BsonDocument doc, string path, BsonValue value)
    {
        var parts = path.Split('.');
        for (var i = 0; i < parts.Length - 1; i++)
        {
            if (!doc.TryGetValue(parts[i], out var next) || next is not BsonDocument) doc[parts[i]] = next = new BsonDocument();
            doc = next.AsBsonDocument;
        }
        doc[parts[^1]] = value;
    }

    private static void RemovePath(BsonDocument doc, string path)
    {
        var parts = path.Split('.');
        for (var i = 0; i < parts.Length - 1; i++)
        {
            if (!doc.TryGetValue(parts[i], out var next) || next is not BsonDocument) return;
            doc = next.AsBsonDocument;
        }
        doc.Remove(parts[^1]);
    }

    // ---------- filters ----------

    private static bool Matches(BsonDocument doc, BsonDocument filter, Dictionary<string, BsonValue> vars = null)
    {
        foreach (var e in filter)
        {
            var ok = e.Name switch
            {
                "$and" => e.Value.AsBsonArray.All(f => Matches(doc, f.AsBsonDocument, vars)),
                "$or" => e.Value.AsBsonArray.Any(f => Matches(doc, f.AsBsonDocument, vars)),
                "$nor" => !e.Value.AsBsonArray.Any(f => Matches(doc, f.AsBsonDocument, vars)),
                "$expr" => Truthy(Eval(doc, e.Value, vars)),
                "$comment" => true,
                _ => MatchField(doc, e.Name, e.Value)
            };
            if (!ok) return false;
        }
        return true;
    }

    private static bool MatchField(BsonDocument doc, string path, BsonValue condition)
    {
        var values = Candidates(doc, path);
        if (condition is BsonDocument ops && ops.ElementCount > 0 && ops.GetElement(0).Name.StartsWith("$"))
            return ops.All(op => MatchOperator(values, op.Name, op.Value, ops));
        return MatchEquals(values, condition);
    }

    private static bool MatchEquals(List<BsonValue> values, BsonValue condition)
    {
        if (condition is BsonRegularExpression regex) return values.Any(v => v.IsString && ToRegex(regex).IsMatch(v.AsString));
        if (condition.IsBsonNull && (values.Count == 0 || values.Any(v => v.IsBsonNull))) return true;
        return values.Any(v => Same(v, condition));
    }

    private static Regex ToRegex(BsonRegularExpression r)
    {
        var options = RegexOptions.None;
        if (r.Options.Contains('i')) options |= RegexOptions.IgnoreCase;
        if (r.Options.Contains('m')) options |= RegexOptions.Multiline;
        if (r.Options.Contains('s')) options |= RegexOptions.Singleline;
        if (r.Options.Contains('x')) options |= RegexOptions.IgnorePatternWhitespace;
        return new Regex(r.Pattern, options);
    }

    private static bool MatchOperator(List<BsonValue> values, string op, BsonValue arg, BsonDocument ops)
    {
        switch (op)
        {
            case "$eq": return MatchEquals(values, arg);
            case "$ne": return !MatchEquals(values, arg);
            case "$gt": return values.Any(v => Comparable(v, arg) && Compare(v, arg) > 0);
            case "$gte": return values.Any(v => Comparable(v, arg) && Compare(v, arg) >= 0);
            case "$lt": return values.Any(v => Comparable(v, arg) && Compare(v, arg) < 0);
            case "$lte": return values.Any(v => Comparable(v, arg) && Compare(v, arg) <= 0);
            case "$in": return arg.AsBsonArray.Any(a => MatchEquals(values, a));
            case "$nin": return !arg.AsBsonArray.Any(a => MatchEquals(values, a));
            case "$all": return arg.AsBsonArray.All(a => MatchEquals(values, a));
            case "$exists": return (values.Count > 0) == arg.ToBoolean();
            case "$size": return values.OfType<BsonArray>().Any(a => a.Count == arg.ToInt32());
            case "$options": return true;
            case "$regex":
                var regex = arg is BsonRegularExpression r ? r : new BsonRegularExpression(arg.AsString, ops.GetValue("$options", "").AsString);
                return values.Any(v => v.IsString && ToRegex(regex).IsMatch(v.AsString));
            case "$not":
                return arg is BsonDocument notOps ? !notOps.All(o => MatchOperator(values, o.Name, o.Value, notOps)) : !MatchEquals(values, arg);
            case "$elemMatch":
                return values.OfType<BsonArray>().SelectMany(a => a).Any(item => item is BsonDocument d
                    ? Matches(d, arg.AsBsonDocument)
                    : arg.AsBsonDocument.All(o => MatchOperator(new List<BsonValue> { item }, o.Name, o.Value, arg.AsBsonDocument)));
            // Types are matched by the BsonType enum name or number, so MongoDB aliases such as
            // "int", "long", "bool", "object", "decimal", "regex" and "number" never match here,
            // though MongoDB accepts them.
            case "$type": return values.Any(v => v.BsonType.ToString().Equals(arg.ToString(), StringComparison.OrdinalIgnoreCase) || (arg.IsNumeric && (int)v.BsonType == arg.ToInt32()));
            default: throw new NotSupportedException($"query operator {op}");
        }
    }

    // ---------- expressions ($expr, $project, $group) ----------

    private static bool Truthy(BsonValue v) => !(v.IsBsonNull || v.IsBsonUndefined || (v.IsBoolean && !v.AsBoolean) || (IsNumber(v) && v.ToDouble() == 0));

    private static BsonValue Eval(BsonDocument doc, BsonValue expr, Dictionary<string, BsonValue> vars = null)
    {
        if (expr.IsString && expr.AsString.StartsWith("$$ROOT")) return expr.AsString.Length == 6 ? doc : First(doc, expr.AsString[7..]);
        // Only $$ROOT is built in: $$CURRENT, $$NOW and $$REMOVE are looked up as user variables
        // and throw, unlike MongoDB, which defines them.
        if (expr.IsString && expr.AsString.StartsWith("$$")) { var parts = expr.AsString[2..].Split('.', 2); return parts.Length == 1 ? vars[parts[0]] : First(vars[parts[0]], parts[1]); }
        if (expr.IsString && expr.AsString.StartsWith("$")) return First(doc, expr.AsString[1..]);
        if (expr is BsonArray list) return new BsonArray(list.Select(x => Eval(doc, x, vars)));
        if (expr is not BsonDocument d) return expr;
        if (d.ElementCount == 1 && d.GetElement(0).Name.StartsWith("$"))
        {
            var op = d.GetElement(0).Name;
            var raw = d[0];
            if (op == "$literal") return raw;
            Dictionary<string, BsonValue> With(BsonValue x) => new(vars ?? new()) { [raw.AsBsonDocument.GetValue("as", "this").AsString] = x };
            if (op == "$map") return new BsonArray(Eval(doc, raw["input"], vars).AsBsonArray.Select(x => Eval(doc, raw["in"], With(x))));
            if (op == "$filter") return new BsonArray(Eval(doc, raw["input"], vars).AsBsonArray.Where(x => Truthy(Eval(doc, raw["cond"], With(x)))));
            if (op == "$let") return Eval(doc, raw["in"], raw["vars"].AsBsonDocument.Aggregate(new Dictionary<string, BsonValue>(vars ?? new()), (inner, v) => { inner[v.Name] = Eval(doc, v.Value, vars); return inner; }));
            var args = raw is BsonArray a ? a.Select(x => Eval(doc, x, vars)).ToList() : new List<BsonValue> { Eval(doc, raw, vars) };
            switch (op)
            {
                case "$eq": return Same(args[0], args[1]);
                case "$ne": return !Same(args[0], args[1]);
                case "$gt": return Compare(args[0], args[1]) > 0;
                case "$gte": return Compare(args[0], args[1]) >= 0;
                case "$lt": return Compare(args[0], args[1]) < 0;
                case "$lte": return Compare(args[0], args[1]) <= 0;
                case "$and": return args.All(Truthy);
                case "$or": return args.Any(Truthy);
                case "$not": return !Truthy(args[0]);
                case "$in": return args[1].AsBsonArray.Any(x => Same(x, args[0]));
                case "$toLower": return args[0].IsString ? args[0].AsString.ToLowerInvariant() : "";
                case "$toUpper": return args[0].IsString ? args[0].AsString.ToUpperInvariant() : "";
                case "$ifNull": return args.FirstOrDefault(x => !x.IsBsonNull) ?? BsonNull.Value;
                case "$size": return args[0].AsBsonArray.Count;
                case "$anyElementTrue": return args[0].AsBsonArray.Any(Truthy);
                case "$cond": { var c = args[0] is BsonDocument cd ? new List<BsonValue> { cd["if"], cd["then"], cd["else"] } : args; return Truthy(c[0]) ? c[1] : c[2]; }
                case "$arrayElemAt": return args[0].AsBsonArray.ElementAtOrDefault(args[1].ToInt32() < 0 ? args[0].AsBsonArray.Count + args[1].ToInt32() : args[1].ToInt32()) ?? BsonNull.Value;
                // A null or missing argument throws here, while MongoDB's $concat returns null.
                case "$concat": return string.Concat(args.Select(x => x.AsString));
                default: throw new NotSupportedException($"expression {op}");
            }
        }
        var result = new BsonDocument();
        foreach (var e in d) result[e.Name] = Eval(doc, e.Value, vars);
        return result;
    }

    private static BsonDocument Project(BsonDocument doc, BsonDocument projection)
    {
        var inclusion = projection.Any(e => e.Name != "_id" && !(e.Value.IsNumeric && e.Value.ToInt32() == 0) && !(e.Value.IsBoolean && !e.Value.AsBoolean));
        if (!inclusion)
        {
            var copy = doc.DeepClone().AsBsonDocument;
            foreach (var e in projection) RemovePath(copy, e.Name);
            return copy;
        }
        var result = new BsonDocument();
        var id = projection.GetValue("_id", 1);
        if (!((id.IsNumeric && id.ToInt32() == 0) || (id.IsBoolean && !id.AsBoolean)) && doc.Contains("_id"))
            result["_id"] = id.IsNumeric || id.IsBoolean ? doc["_id"] : Eval(doc, id);
        foreach (var e in projection.Where(e => e.Name != "_id"))
        {
            if (e.Value.IsNumeric || e.Value.IsBoolean)
            {
                var values = Values(doc, e.Name);
                // Only the first value is kept, so projecting a.b where a is an array of documents
                // gives a single document a, whereas MongoDB keeps an array holding b from each
                // element.
                if (values.Count > 0) SetPath(result, e.Name, values[0]);
            }
            else SetPath(result, e.Name, Eval(doc, e.Value));
        }
        return result;
    }

    // ---------- updates ----------

    private static BsonDocument ApplyUpdate(BsonDocument original, BsonDocument update, bool inserting)
    {
        if (update.ElementCount == 0 || !update.GetElement(0).Name.StartsWith("$"))
        {
            var replacement = update.DeepClone().AsBsonDocument;
            // A replacement's own _id is silently replaced by the stored one, while MongoDB
            // rejects a replacement whose _id differs.
            if (original.Contains("_id")) { replacement.Remove("_id"); replacement.InsertAt(0, new BsonElement("_id", original["_id"])); }
            return replacement;
        }
        var doc = original.DeepClone().AsBsonDocument;
        foreach (var op in update)
        foreach (var field in op.Value.AsBsonDocument)
        {
            var current = Values(doc, field.Name).FirstOrDefault();
            switch (op.Name)
            {
                case "$set": SetPath(doc, field.Name, field.Value); break;
                case "$setOnInsert": if (inserting) SetPath(doc, field.Name, field.Value); break;
                case "$unset": RemovePath(doc, field.Name); break;
                case "$inc": SetPath(doc, field.Name, current == null ? field.Value : Add(current, field.Value)); break;
                case "$min": if (current == null || Compare(field.Value, current) < 0) SetPath(doc, field.Name, field.Value); break;
                case "$max": if (current == null || Compare(field.Value, current) > 0) SetPath(doc, field.Name, field.Value); break;
                // Always a date: a {$type: "timestamp"} argument is ignored, unlike MongoDB.
                case "$currentDate": SetPath(doc, field.Name, new BsonDateTime(DateTime.UtcNow)); break;
                case "$push":
                case "$addToSet":
                {
                    // A field that holds a non-array is overwritten with a new array, where
                    // MongoDB fails the update, and $push modifiers other than $each ($position,
                    // $slice, $sort) are ignored.
                    var array = current as BsonArray ?? new BsonArray();
                    var items = field.Value is BsonDocument each && each.Contains("$each") ? each["$each"].AsBsonArray : new BsonArray { field.Value };
                    foreach (var item in items)
                        if (op.Name == "$push" || !array.Any(x => Same(x, item))) array.Add(item);
                    SetPath(doc, field.Name, array);
                    break;
                }
                case "$pull":
                    if (current is BsonArray pullFrom)
                        SetPath(doc, field.Name, new BsonArray(pullFrom.Where(x => !(field.Value is BsonDocument cond && x is BsonDocument xd ? Matches(xd, cond) : Same(x, field.Value)))));
                    break;
                default: throw new NotSupportedException($"update operator {op.Name}");
            }
        }
        return doc;
    }

    private static BsonValue Add(BsonValue a, BsonValue b)
    {
        if (a.IsInt32 && b.IsInt32) return a.AsInt32 + b.AsInt32;
        if ((a.IsInt32 || a.IsInt64) && (b.IsInt32 || b.IsInt64)) return a.ToInt64() + b.ToInt64();
        return a.ToDouble() + b.ToDouble();
    }

    // ---------- aggregation ----------

    private IEnumerable<BsonDocument> Aggregate(string db, IEnumerable<BsonDocument> docs, BsonArray pipeline, Dictionary<string, BsonValue> vars = null)
    {
        foreach (BsonDocument stage in pipeline)
        {
            var name = stage.GetElement(0).Name;
            var arg = stage[0];
            switch (name)
            {
                case "$match": docs = docs.Where(d => Matches(d, arg.AsBsonDocument, vars)).ToList(); break;
                case "$sort": docs = Sort(docs, arg.AsBsonDocument); break;
                case "$skip": docs = docs.Skip(arg.ToInt32()).ToList(); break;
                case "$limit": docs = docs.Take(arg.ToInt32()).ToList(); break;
                case "$project": docs = docs.Select(d => Project(d, arg.AsBsonDocument)).ToList(); break;
                case "$addFields":
                case "$set":
                    docs = docs.Select(d => { var c = d.DeepClone().AsBsonDocument; foreach (var e in arg.AsBsonDocument) SetPath(c, e.Name, Eval(d, e.Value)); return c; }).ToList();
                    break;
                case "$replaceRoot": docs = docs.Select(d => Eval(d, arg["newRoot"]).AsBsonDocument).ToList(); break;
                case "$replaceWith": docs = docs.Select(d => Eval(d, arg).AsBsonDocument).ToList(); break;
                case "$count":
                {
                    var n = docs.Count();
                    docs = n == 0 ? new List<BsonDocument>() : new List<BsonDocument> { new BsonDocument(arg.AsString, n) };
                    break;
                }
                case "$unwind":
                {
                    // preserveNullAndEmptyArrays and includeArrayIndex are ignored, and a document
                    // whose field is missing, null or not an array is dropped, whereas MongoDB
                    // unwinds a non-array value as a one-element array.
                    var path = (arg.IsString ? arg.AsString : arg["path"].AsString)[1..];
                    docs = docs.SelectMany(d => First(d, path) is BsonArray items
                        ? items.Select(item => { var c = d.DeepClone().AsBsonDocument; SetPath(c, path, item); return c; })
                        : Enumerable.Empty<BsonDocument>()).ToList();
                    break;
                }
                case "$group": docs = Group(docs, arg.AsBsonDocument); break;
                // Only the let/pipeline form works: a $lookup with localField and foreignField and
                // no pipeline throws here, though MongoDB supports it.
                case "$lookup": docs = docs.Select(d => Lookup(db, d, arg.AsBsonDocument)).ToList(); break;
                default: throw new NotSupportedException($"aggregation stage {name}");
            }
        }
        return docs;
    }

    /// <summary>$lookup with let and pipeline: the other collection's documents the pipeline keeps, as an array.</summary>
    private BsonDocument Lookup(string db, BsonDocument doc, BsonDocument spec)
    {
        var vars = spec.GetValue("let", new BsonDocument()).AsBsonDocument.ToDictionary(e => e.Name, e => Eval(doc, e.Value));
        var from = Coll(db, spec["from"].AsString, false)?.Docs.Select(d => d.DeepClone().AsBsonDocument) ?? Enumerable.Empty<BsonDocument>();
        var c = doc.DeepClone().AsBsonDocument;
        SetPath(c, spec["as"].AsString, new BsonArray(Aggregate(db, from, spec["pipeline"].AsBsonArray, vars)));
        return c;
    }

    private static List<BsonDocument> Group(IEnumerable<BsonDocument> docs, BsonDocument spec)
    {
        var groups = new List<(BsonValue Key, List<BsonDocument> Docs)>();
        foreach (var d in docs)
        {
            var key = Eval(d, spec["_id"]);
            var group = groups.FirstOrDefault(g => g.Key.Equals(key));
            if (group.Docs == null) groups.Add(group = (key, new List<BsonDocument>()));
            group.Docs.Add(d);
        }
        return groups.Select(g =>
        {
            var result = new BsonDocument("_id", g.Key);
            foreach (var field in spec.Where(e => e.Name != "_id"))
            {
                var acc = field.Value.AsBsonDocument.GetElement(0);
                var values = g.Docs.Select(d => Eval(d, acc.Value)).ToList();
                // $avg over no numbers gives 0 here, and MongoDB gives null. $min and $max count
                // nulls, which sort lowest, so one document lacking the field makes $min null,
                // while MongoDB ignores nulls.
                result[field.Name] = acc.Name switch
                {
                    "$sum" => values.Where(IsNumber).Aggregate((BsonValue)0, Add),
                    "$avg" => values.Where(IsNumber).Select(v => v.ToDouble()).DefaultIfEmpty().Average(),
                    "$first" => values.FirstOrDefault() ?? BsonNull.Value,
                    "$last" => values.LastOrDefault() ?? BsonNull.Value,
                    "$min" => values.OrderBy(v => v, Comparer<BsonValue>.Create(Compare)).FirstOrDefault() ?? BsonNull.Value,
                    "$max" => values.OrderBy(v => v, Comparer<BsonValue>.Create(Compare)).LastOrDefault() ?? BsonNull.Value,
                    "$push" => new BsonArray(values),
                    _ => throw new NotSupportedException($"accumulator {acc.Name}")
                };
            }
            return result;
        }).ToList();
    }
}
