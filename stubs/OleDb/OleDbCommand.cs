// A stand-in for System.Data.OleDb.OleDbCommand: turns the SQL Server forms of the text into MariaDB's
// (SqlServerDialect) and runs it through MySqlConnector, binding the parameters by position to the "?" markers.
using System;
using System.Data;
using System.Data.Common;
using MySqlConnector;

public sealed class OleDbCommand : DbCommand {
    private readonly OleDbParameterCollection parameters = new OleDbParameterCollection();
    private MySqlCommand running;

    public OleDbCommand() {
    }

    public OleDbCommand(string cmdText) {
        CommandText = cmdText;
    }

    public OleDbCommand(string cmdText, OleDbConnection connection) : this(cmdText) {
        Connection = connection;
    }

    public OleDbCommand(string cmdText, OleDbConnection connection, OleDbTransaction transaction) : this(cmdText, connection) {
        Transaction = transaction;
    }

    public override string CommandText { get; set; } = "";
    public override int CommandTimeout { get; set; } = 30;
    public override CommandType CommandType { get; set; } = CommandType.Text;
    public override bool DesignTimeVisible { get; set; } = true;
    public override UpdateRowSource UpdatedRowSource { get; set; } = UpdateRowSource.Both;
    public new OleDbConnection Connection { get; set; }
    public new OleDbTransaction Transaction { get; set; }
    public new OleDbParameterCollection Parameters => parameters;

    protected override DbConnection DbConnection {
        get { return Connection; }
        set { Connection = (OleDbConnection)value; }
    }

    protected override DbTransaction DbTransaction {
        get { return Transaction; }
        set { Transaction = (OleDbTransaction)value; }
    }

    protected override DbParameterCollection DbParameterCollection => parameters;

    public new OleDbParameter CreateParameter() {
        return new OleDbParameter();
    }

    protected override DbParameter CreateDbParameter() {
        return CreateParameter();
    }

    public override void Cancel() {
        running?.Cancel();
    }

    /// <summary>
    /// Prepare does nothing here, unlike OleDbCommand, which prepares the command on the provider
    /// and throws when the connection is not open.
    /// </summary>
    public override void Prepare() {
    }

    public override int ExecuteNonQuery() {
        using (MySqlCommand command = Build())
            return command.ExecuteNonQuery();
    }

    public override object ExecuteScalar() {
        using (MySqlCommand command = Build())
            return command.ExecuteScalar();
    }

    public new OleDbDataReader ExecuteReader() {
        return ExecuteReader(CommandBehavior.Default);
    }

    public new OleDbDataReader ExecuteReader(CommandBehavior behavior) {
        return new OleDbDataReader(Build().ExecuteReader(behavior));
    }

    protected override DbDataReader ExecuteDbDataReader(CommandBehavior behavior) {
        return ExecuteReader(behavior);
    }

    private MySqlCommand Build() {
        if (Connection == null || Connection.State != ConnectionState.Open)
            throw new InvalidOperationException("ExecuteReader requires an open and available Connection. The connection's current state is closed.");
        var command = new MySqlCommand(SqlServerDialect.ToMariaDb(CommandText), Connection.Inner, Transaction?.Inner) {
            CommandTimeout = CommandTimeout,
            CommandType = CommandType,
        };
        // Only value and direction are passed, so type and size settings are ignored and output
        // values never return to the OleDbParameter, unlike OleDbCommand, which fills them after
        // running.
        foreach (OleDbParameter parameter in parameters)
            command.Parameters.Add(new MySqlParameter { Value = parameter.Value ?? DBNull.Value, Direction = parameter.Direction });
        running = command;
        return command;
    }
}
