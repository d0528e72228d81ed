// A stand-in for System.Data.OleDb.OleDbTransaction over a MySqlConnector transaction.
using System.Data;
using System.Data.Common;
using MySqlConnector;

public sealed class OleDbTransaction : DbTransaction {
    private readonly OleDbConnection connection;
    internal readonly MySqlTransaction Inner;

    internal OleDbTransaction(OleDbConnection connection, MySqlTransaction inner) {
        this.connection = connection;
        Inner = inner;
    }

    public new OleDbConnection Connection => connection;
    protected override DbConnection DbConnection => connection;
    public override IsolationLevel IsolationLevel => Inner.IsolationLevel;

    public override void Commit() {
        Inner.Commit();
    }

    public override void Rollback() {
        Inner.Rollback();
    }

    protected override void Dispose(bool disposing) {
        if (disposing)
            Inner.Dispose();
        base.Dispose(disposing);
    }
}
