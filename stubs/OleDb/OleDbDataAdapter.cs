// A stand-in for System.Data.OleDb.OleDbDataAdapter with its RowUpdated event; Fill and Update are
// System.Data.Common's own, working through the OleDbCommand stand-in.
using System.Data;
using System.Data.Common;

public delegate void OleDbRowUpdatedEventHandler(object sender, OleDbRowUpdatedEventArgs e);

public sealed class OleDbRowUpdatedEventArgs : RowUpdatedEventArgs {
    public OleDbRowUpdatedEventArgs(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping)
        : base(dataRow, command, statementType, tableMapping) {
    }

    public new OleDbCommand Command => (OleDbCommand)base.Command;
}

public sealed class OleDbDataAdapter : DbDataAdapter, IDbDataAdapter {
    public OleDbDataAdapter() {
    }

    public OleDbDataAdapter(OleDbCommand selectCommand) {
        SelectCommand = selectCommand;
    }

    public OleDbDataAdapter(string selectCommandText, OleDbConnection selectConnection) {
        SelectCommand = new OleDbCommand(selectCommandText, selectConnection);
    }

    public OleDbDataAdapter(string selectCommandText, string selectConnectionString) {
        SelectCommand = new OleDbCommand(selectCommandText, new OleDbConnection(selectConnectionString));
    }

    public new OleDbCommand SelectCommand { get; set; }
    public new OleDbCommand InsertCommand { get; set; }
    public new OleDbCommand UpdateCommand { get; set; }
    public new OleDbCommand DeleteCommand { get; set; }

    IDbCommand IDbDataAdapter.SelectCommand { get { return SelectCommand; } set { SelectCommand = (OleDbCommand)value; } }
    IDbCommand IDbDataAdapter.InsertCommand { get { return InsertCommand; } set { InsertCommand = (OleDbCommand)value; } }
    IDbCommand IDbDataAdapter.UpdateCommand { get { return UpdateCommand; } set { UpdateCommand = (OleDbCommand)value; } }
    IDbCommand IDbDataAdapter.DeleteCommand { get { return DeleteCommand; } set { DeleteCommand = (OleDbCommand)value; } }

    /// <summary>
    /// Only RowUpdated is offered here; System.Data.OleDb's adapter also raises a RowUpdating event
    /// before each row is sent.
    /// </summary>
    public event OleDbRowUpdatedEventHandler RowUpdated;

    protected override RowUpdatedEventArgs CreateRowUpdatedEvent(DataRow dataRow, IDbCommand command, StatementType statementType, DataTableMapping tableMapping) {
        return new OleDbRowUpdatedEventArgs(dataRow, command, statementType, tableMapping);
    }

    protected override void OnRowUpdated(RowUpdatedEventArgs value) {
        RowUpdated?.Invoke(this, (OleDbRowUpdatedEventArgs)value);
    }
}
