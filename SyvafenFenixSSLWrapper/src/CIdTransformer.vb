' Maps a foreign string identifier (id_cizi) to an integer id, scoped by an object name, through
' the table ssl_gin_id, and maps it back again. GetId looks up the pair and, when no usable id is
' found, allocates one through nextId and inserts the new row. GetIdCizi performs the reverse
' lookup and throws when there is no row. Every call opens its own OleDbConnection from the string
' passed to the constructor. Database errors reach callers as SslWrapperException.
Imports System.Data.OleDb

Friend Class CIdTransformer

    Private _connectionString As String

    Friend Function GetId(ByVal nazevObjektu As String, ByVal idCizi As String) As Integer

        ' In VB, comparing Nothing with String.Empty gives True, so Nothing is rejected here too.
        ' These checks sit outside the Try, so their exceptions are not re-wrapped.
        If nazevObjektu = String.Empty Then Throw New SslWrapperException("nazevObjektu cannot be empty")
        If idCizi = String.Empty Then Throw New SslWrapperException("idCizi cannot be empty")

        Try
            Using conn As New OleDbConnection(_connectionString)
                conn.Open()

                Using cmd As New OleDbCommand("Select id from ssl_gin_id Where id_cizi = ? And nazev_objektu = ?", conn)
                    cmd.Parameters.Add(New OleDbParameter("id_cizi", OleDbType.VarChar)).Value = idCizi
                    cmd.Parameters.Add(New OleDbParameter("nazev_objektu", OleDbType.VarChar)).Value = nazevObjektu
                    Dim id As Object = cmd.ExecuteScalar
                    ' TryParse writes straight into the return value, so a found numeric id is
                    ' returned as is. No row (Nothing) or a NULL id (DBNull, whose text is empty)
                    ' fails this test and leads to allocation.
                    If id Is Nothing OrElse Not Integer.TryParse(id.ToString(), GetId) Then

                        ' nextId opens a second connection while conn is still open. If MAX(id) is
                        ' 41, the new pair gets id 42.
                        GetId = nextId

                        ' zapis do DB
                        Try
                            Using cmdInsert As New OleDbCommand("Insert Into ssl_gin_id (id, id_cizi, nazev_objektu) Values (?, ?, ?)", conn)
                                cmdInsert.Parameters.Add(New OleDbParameter("id", OleDbType.Integer)).Value = GetId
                                cmdInsert.Parameters.Add(New OleDbParameter("id_cizi", OleDbType.VarChar)).Value = idCizi
                                cmdInsert.Parameters.Add(New OleDbParameter("nazev_objektu", OleDbType.VarChar)).Value = nazevObjektu
                                cmdInsert.ExecuteNonQuery()
                            End Using
                        Catch ex As Exception
                            ' This exception is caught again by the outer Catch, so callers see
                            ' the load message with this save exception as its inner exception.
                            Throw New SslWrapperException("Nepodařilo se uložit informaci o id", ex)
                        End Try
                    End If
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            Throw New SslWrapperException("Nepodařilo se načíst informaci o id", ex)
        End Try

    End Function

    Friend Function GetIdCizi(ByVal nazevObjektu As String, ByVal id As Integer) As String


        If nazevObjektu = String.Empty Then Throw New SslWrapperException("nazevObjektu cannot be empty")
        ' Ids allocated by nextId start at 1, so a value below 1 cannot match a row that this
        ' class inserted.
        If id < 1 Then Throw New SslWrapperException(String.Format("id must be greater than 0 (zero) id = {0}", id))

        GetIdCizi = String.Empty

        Try
            Using conn As New OleDbConnection(_connectionString)
                conn.Open()
                Using cmd As New OleDbCommand("Select id_cizi from ssl_gin_id Where id = ? And nazev_objektu = ?", conn)
                    cmd.Parameters.Add(New OleDbParameter("id", OleDbType.Integer)).Value = id
                    cmd.Parameters.Add(New OleDbParameter("nazev_objektu", OleDbType.VarChar)).Value = nazevObjektu
                    Dim vysledek As Object = cmd.ExecuteScalar
                    ' A row whose id_cizi is NULL yields DBNull, which converts to an empty string
                    ' rather than raising the not-found error.
                    If vysledek IsNot Nothing Then
                        GetIdCizi = vysledek.ToString
                    Else
                        ' Because this Throw is inside the Try, callers receive it wrapped in the
                        ' generic message of the catch below.
                        Throw New SslWrapperException(String.Format("Hodnota id_cizi nebyla v databázi nalezena (id = {0}, nazev_objektu = '{1}').", id, nazevObjektu))
                    End If
                End Using
                conn.Close()
            End Using
        Catch ex As Exception
            Throw New SslWrapperException("Nepodařilo se načíst identifikátor id_cizi.", ex)
        End Try
    End Function

    Private ReadOnly Property nextId As Integer
        Get
            nextId = 1
            Using conn As New OleDbConnection(_connectionString)
                conn.Open()
                Using cmd As New OleDbCommand("Select MAX(id) From ssl_gin_id", conn)
                    Dim _maxId As Integer
                    ' On an empty table MAX returns DBNull, whose ToString is empty, so TryParse
                    ' fails, _maxId stays 0 and the first id is 1.
                    If Not Integer.TryParse(cmd.ExecuteScalar.ToString, _maxId) Then _maxId = 0
                    nextId = nextId + _maxId
                End Using
                conn.Close()
            End Using
        End Get

    End Property

    ''' <summary>
    ''' Only the connection string is stored; no connection stays open between calls.
    ''' </summary>
    Friend Sub New(ByVal connectionString As String)
        Me._connectionString = connectionString
    End Sub

End Class
