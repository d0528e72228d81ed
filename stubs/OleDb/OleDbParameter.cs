// A stand-in for System.Data.OleDb.OleDbParameter and OleDbParameterCollection. OLE DB binds parameters by
// their position among the "?" markers; names are kept only for the caller.
using System;
using System.Collections;
using System.Collections.Generic;
using System.Data;
using System.Data.Common;

public sealed class OleDbParameter : DbParameter {
    public OleDbParameter() {
    }

    /// <summary>
    /// The type stays VarChar and String whatever the value is, whereas System.Data.OleDb infers
    /// the type from the value.
    /// </summary>
    public OleDbParameter(string name, object value) {
        ParameterName = name;
        Value = value;
    }

    public OleDbParameter(string name, OleDbType dataType) {
        ParameterName = name;
        OleDbType = dataType;
    }

    public OleDbParameter(string name, OleDbType dataType, int size) : this(name, dataType) {
        Size = size;
    }

    public OleDbParameter(string name, OleDbType dataType, int size, string srcColumn) : this(name, dataType, size) {
        SourceColumn = srcColumn;
    }

    public OleDbParameter(string parameterName, OleDbType dbType, int size, ParameterDirection direction, bool isNullable,
                          byte precision, byte scale, string srcColumn, DataRowVersion srcVersion, object value)
        : this(parameterName, dbType, size, srcColumn) {
        Direction = direction;
        IsNullable = isNullable;
        Precision = precision;
        Scale = scale;
        SourceVersion = srcVersion;
        Value = value;
    }

    /// <summary>
    /// OleDbType and DbType are independent here; in System.Data.OleDb, setting either one also
    /// updates the other.
    /// </summary>
    public OleDbType OleDbType { get; set; } = OleDbType.VarChar;
    public override DbType DbType { get; set; } = DbType.String;
    public override ParameterDirection Direction { get; set; } = ParameterDirection.Input;
    public override bool IsNullable { get; set; }
    public override string ParameterName { get; set; } = "";
    public override int Size { get; set; }
    public override string SourceColumn { get; set; } = "";
    public override bool SourceColumnNullMapping { get; set; }
    public override DataRowVersion SourceVersion { get; set; } = DataRowVersion.Current;
    public override object Value { get; set; }
    public new byte Precision { get; set; }
    public new byte Scale { get; set; }

    /// <summary>
    /// Only DbType goes back to String, and OleDbType keeps its value.
    /// </summary>
    public override void ResetDbType() {
        DbType = DbType.String;
    }
}

public sealed class OleDbParameterCollection : DbParameterCollection {
    private readonly List<OleDbParameter> items = new List<OleDbParameter>();

    public new OleDbParameter this[int index] {
        get { return items[index]; }
        set { items[index] = value; }
    }

    public new OleDbParameter this[string parameterName] {
        // An unknown name makes IndexOf return -1 and so throws ArgumentOutOfRangeException, where
        // System.Data.OleDb throws IndexOutOfRangeException.
        get { return items[IndexOf(parameterName)]; }
        set { items[IndexOf(parameterName)] = value; }
    }

    /// <summary>
    /// Adds with no checks, whereas System.Data.OleDb rejects null and rejects a parameter that
    /// already belongs to another collection.
    /// </summary>
    public OleDbParameter Add(OleDbParameter value) {
        items.Add(value);
        return value;
    }

    public OleDbParameter Add(string parameterName, OleDbType oleDbType) {
        return Add(new OleDbParameter(parameterName, oleDbType));
    }

    public OleDbParameter Add(string parameterName, OleDbType oleDbType, int size) {
        return Add(new OleDbParameter(parameterName, oleDbType, size));
    }

    public OleDbParameter Add(string parameterName, OleDbType oleDbType, int size, string sourceColumn) {
        return Add(new OleDbParameter(parameterName, oleDbType, size, sourceColumn));
    }

    public OleDbParameter AddWithValue(string parameterName, object value) {
        return Add(new OleDbParameter(parameterName, value));
    }

    public void AddRange(OleDbParameter[] values) {
        items.AddRange(values);
    }

    public override int Add(object value) {
        items.Add((OleDbParameter)value);
        return items.Count - 1;
    }

    public override void AddRange(Array values) {
        foreach (object value in values)
            Add(value);
    }

    public override int Count => items.Count;
    public override object SyncRoot => ((ICollection)items).SyncRoot;
    public override bool IsFixedSize => false;
    public override bool IsReadOnly => false;
    public override bool IsSynchronized => false;
    public override void Clear() => items.Clear();
    public override bool Contains(object value) => items.Contains(value as OleDbParameter);
    public override bool Contains(string value) => IndexOf(value) >= 0;
    public override void CopyTo(Array array, int index) => ((ICollection)items).CopyTo(array, index);
    public override IEnumerator GetEnumerator() => items.GetEnumerator();
    public override int IndexOf(object value) => items.IndexOf(value as OleDbParameter);
    public override int IndexOf(string parameterName) => items.FindIndex(p => string.Equals(p.ParameterName, parameterName, StringComparison.OrdinalIgnoreCase));
    public override void Insert(int index, object value) => items.Insert(index, (OleDbParameter)value);
    public override void Remove(object value) => items.Remove(value as OleDbParameter);
    public override void RemoveAt(int index) => items.RemoveAt(index);
    public override void RemoveAt(string parameterName) => items.RemoveAt(IndexOf(parameterName));
    protected override DbParameter GetParameter(int index) => items[index];
    protected override DbParameter GetParameter(string parameterName) => this[parameterName];
    protected override void SetParameter(int index, DbParameter value) => items[index] = (OleDbParameter)value;
    protected override void SetParameter(string parameterName, DbParameter value) => this[parameterName] = (OleDbParameter)value;
}
