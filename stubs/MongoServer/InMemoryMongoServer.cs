// Stand-in for a MongoDB server (none can be had here): a small wire-protocol server on 127.0.0.1
// that keeps its databases in memory and answers the commands MongoDB.Driver 2.30 sends for the
// calls the ALTEVO persistence code makes (handshake, find/getMore, insert, update, delete,
// findAndModify, aggregate, count, distinct, collections, indexes). It reports a standalone
// server, so the code runs without transactions.
using System.Net;
using System.Net.Sockets;
using MongoDB.Bson;
using MongoDB.Bson.Serialization;

namespace MongoServer;

public partial class InMemoryMongoServer
{
    private TcpListener _listener;
    private CancellationTokenSource _cts;
    private readonly List<TcpClient> _clients = new();
    private int _connectionId;

    public int Port { get; private set; }

    /// <summary>Starts listening on 127.0.0.1; port 0 takes a free port (see <see cref="Port"/>).</summary>
    public void Start(int port)
    {
        _cts = new CancellationTokenSource();
        _listener = new TcpListener(IPAddress.Loopback, port);
        _listener.Start();
        Port = ((IPEndPoint)_listener.LocalEndpoint).Port;
        _ = AcceptLoop(_cts.Token);
    }

    public void Stop()
    {
        _cts?.Cancel();
        _listener?.Stop();
        lock (_clients) { foreach (var c in _clients) c.Close(); _clients.Clear(); }
    }

    private async Task AcceptLoop(CancellationToken ct)
    {
        while (!ct.IsCancellationRequested)
        {
            TcpClient client;
            try { client = await _listener.AcceptTcpClientAsync(ct); }
            catch { return; }
            lock (_clients) _clients.Add(client);
            _ = Task.Run(() => Serve(client, Interlocked.Increment(ref _connectionId), ct));
        }
    }

    private async Task Serve(TcpClient client, int connectionId, CancellationToken ct)
    {
        try
        {
            var stream = client.GetStream();
            var header = new byte[16];
            while (!ct.IsCancellationRequested)
            {
                if (!await ReadExact(stream, header, ct)) return;
                var length = BitConverter.ToInt32(header, 0);
                var requestId = BitConverter.ToInt32(header, 4);
                var opCode = BitConverter.ToInt32(header, 12);
                var body = new byte[length - 16];
                if (!await ReadExact(stream, body, ct)) return;

                if (opCode == 2004) // OP_QUERY: the driver's first handshake
                {
                    var pos = 4;
                    var fullName = ReadCString(body, ref pos);
                    pos += 8;
                    var query = ReadDocument(body, ref pos);
                    if (query.Contains("$query")) query = query["$query"].AsBsonDocument;
                    // Any command sent as OP_QUERY is run here, not only the handshake, whereas
                    // current MongoDB servers answer OP_QUERY only for the hello or isMaster
                    // handshake.
                    var reply = Execute(fullName.Split('.')[0], query, connectionId);
                    await Write(stream, requestId, 1, ReplyBody(reply), ct);
                }
                else if (opCode == 2013) // OP_MSG
                {
                    var flags = BitConverter.ToInt32(body, 0);
                    var pos = 4;
                    BsonDocument command = null;
                    // The checksum flag only moves the end of the sections four bytes back, so the
                    // CRC-32C is never checked, whereas MongoDB verifies it and rejects a message
                    // whose checksum does not match.
                    var end = body.Length - ((flags & 1) != 0 ? 4 : 0);
                    while (pos < end)
                    {
                        var kind = body[pos++];
                        if (kind == 0) { command = ReadDocument(body, ref pos); continue; }
                        var start = pos;
                        var size = BitConverter.ToInt32(body, pos);
                        pos += 4;
                        var identifier = ReadCString(body, ref pos);
                        var docs = new BsonArray();
                        while (pos < start + size) docs.Add(ReadDocument(body, ref pos));
                        command ??= new BsonDocument();
                        command[identifier] = docs;
                    }
                    var reply = Execute(command.GetValue("$db", "admin").AsString, command, connectionId);
                    if ((flags & 2) != 0) continue; // moreToCome: no answer wanted
                    var replyBytes = reply.ToBson();
                    var msg = new byte[5 + replyBytes.Length];
                    replyBytes.CopyTo(msg, 5);
                    await Write(stream, requestId, 2013, msg, ct);
                }
                else return;
            }
        }
        catch (Exception) { }
        finally { client.Close(); }
    }

    private static byte[] ReplyBody(BsonDocument reply)
    {
        var doc = reply.ToBson();
        var bytes = new byte[20 + doc.Length];
        BitConverter.GetBytes(1).CopyTo(bytes, 16); // numberReturned
        doc.CopyTo(bytes, 20);
        return bytes;
    }

    private static async Task Write(NetworkStream stream, int responseTo, int opCode, byte[] body, CancellationToken ct)
    {
        var message = new byte[16 + body.Length];
        BitConverter.GetBytes(message.Length).CopyTo(message, 0);
        // The reply's own request id is the tick count, so replies sent within one tick share an
        // id, where MongoDB gives each reply a fresh one.
        BitConverter.GetBytes(Environment.TickCount).CopyTo(message, 4);
        BitConverter.GetBytes(responseTo).CopyTo(message, 8);
        BitConverter.GetBytes(opCode).CopyTo(message, 12);
        body.CopyTo(message, 16);
        await stream.WriteAsync(message, ct);
    }

    private static async Task<bool> ReadExact(NetworkStream stream, byte[] buffer, CancellationToken ct)
    {
        var read = 0;
        while (read < buffer.Length)
        {
            var n = await stream.ReadAsync(buffer.AsMemory(read), ct);
            if (n == 0) return false;
            read += n;
        }
        return true;
    }

    private static string ReadCString(byte[] data, ref int pos)
    {
        var start = pos;
        while (data[pos] != 0) pos++;
        return System.Text.Encoding.UTF8.GetString(data, start, pos++ - start);
    }

    private static BsonDocument ReadDocument(byte[] data, ref int pos)
    {
        var size = BitConverter.ToInt32(data, pos);
        var doc = BsonSerializer.Deserialize<BsonDocument>(data.AsSpan(pos, size).ToArray());
        pos += size;
        return doc;
    }
}
