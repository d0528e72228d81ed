// A stand-in for System.Data.OleDb.OleDbType: the members the code names, with OLE DB's values.
public enum OleDbType {
    SmallInt = 2,
    Integer = 3,
    Date = 7,
    Decimal = 14,
    Char = 129,
    Numeric = 131,
    DBTimeStamp = 135,
    VarChar = 200,
    LongVarBinary = 205,
}
