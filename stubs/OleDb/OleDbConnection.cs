// A stand-in for System.Data.OleDb.OleDbConnection: opens a MariaDB connection through MySqlConnector.
// Database, user and password come from the OleDb connection string; the server is the machine named by the
// settings FENIX_DB_HOST / FENIX_DB_PORT (default 127.0.0.1:3307), not the SQL Server host the string names.
using System;
using System.Data;
using System.Data.Common;
using MySqlConnector;

public sealed class OleDbConnection : DbConnection {
    private string connectionString = "";
    internal MySqlConnection Inner;

    public OleDbConnection() {
    }

    public OleDbConnection(string connectionString) {
        ConnectionString = connectionString;
    }

    public override string ConnectionString {
        get { return connectionString; }
        set {
            if (Inner != null && Inner.State != ConnectionState.Closed)
                throw new InvalidOperationException("Not allowed to change the 'ConnectionString' property while the connection (state=Open).");
            Inner?.Dispose();
            Inner = null;
            connectionString = value ?? "";
        }
    }

    public override string Database => Inner?.Database ?? Value("Initial Catalog", "Database");
    public override string DataSource => Value("Data Source", "Server");
    /// <summary>
    /// Before the first Open this throws NullReferenceException, where the real class throws
    /// InvalidOperationException for a closed connection.
    /// </summary>
    public override string ServerVersion => Inner.ServerVersion;
    public override ConnectionState State => Inner?.State ?? ConnectionState.Closed;

    public override void Open() {
        if (Inner == null)
            Inner = new MySqlConnection(MariaDbConnectionString());
        Inner.Open();
    }

    public override void Close() {
        Inner?.Close();
    }

    public override void ChangeDatabase(string databaseName) {
        Inner.ChangeDatabase(databaseName);
    }

    public new OleDbTransaction BeginTransaction() {
        return BeginTransaction(IsolationLevel.ReadCommitted);
    }

    public new OleDbTransaction BeginTransaction(IsolationLevel isolationLevel) {
        if (Inner == null)
            throw new InvalidOperationException("BeginTransaction requires an open and available Connection. The connection's current state is closed.");
        return new OleDbTransaction(this, Inner.BeginTransaction(isolationLevel == IsolationLevel.Unspecified ? IsolationLevel.ReadCommitted : isolationLevel));
    }

    protected override DbTransaction BeginDbTransaction(IsolationLevel isolationLevel) {
        return BeginTransaction(isolationLevel);
    }

    public new OleDbCommand CreateCommand() {
        return new OleDbCommand(null, this);
    }

    protected override DbCommand CreateDbCommand() {
        return CreateCommand();
    }

    protected override void Dispose(bool disposing) {
        if (disposing)
            Inner?.Dispose();
        Inner = null;
        base.Dispose(disposing);
    }

    private string Value(params string[] keys) {
        var builder = new DbConnectionStringBuilder { ConnectionString = connectionString };
        foreach (string key in keys)
            if (builder.TryGetValue(key, out object value))
                return value.ToString();
        return "";
    }

    private string MariaDbConnectionString() {
        // The Provider keyword is never read, so a string without one still opens, whereas the
        // real OleDbConnection demands a provider.
        var builder = new MySqlConnectionStringBuilder {
            Server = Environment.GetEnvironmentVariable("FENIX_DB_HOST") ?? "127.0.0.1",
            Port = uint.Parse(Environment.GetEnvironmentVariable("FENIX_DB_PORT") ?? "3307"),
            Database = Value("Initial Catalog", "Database"),
            UserID = Value("User ID", "UID", "User"),
            Password = Value("Password", "PWD"),
            CharacterSet = "utf8mb4",
            AllowUserVariables = true,
            TreatTinyAsBoolean = false,
            ConvertZeroDateTime = true,
            NoBackslashEscapes = true,
        };
        return builder.ConnectionString;
    }
}
