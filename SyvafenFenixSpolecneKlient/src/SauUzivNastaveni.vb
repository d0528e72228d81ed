''' <summary>
''' Nastavení uložená v databázi, tabulka sau_uziv_nast: uživatelská (id_uziv) a globální (id_uziv = 0).
''' </summary>
Public NotInheritable Class SauUzivNastaveni

    ''' <summary>
    ''' An empty connection string returns the default without opening a connection. ExecuteScalar
    ''' takes the first column of the first row, so with duplicate rows the one returned is not
    ''' fixed.
    ''' </summary>
    Public Shared Function GetForUser(ByVal connStr As String, ByVal klic As String, ByVal idUziv As Integer, Optional ByVal defValue As String = "") As String
        If String.IsNullOrEmpty(connStr) Then Return defValue
        Using cn As New OleDbConnection(connStr)
            cn.Open()
            ' OLE DB parameters are positional, so they must be added in the order of the ?
            ' placeholders; the names are only labels.
            Using cmd As New OleDbCommand("SELECT hodnota FROM sau_uziv_nast WHERE id_uziv = ? AND nazev_polozky = ?", cn)
                cmd.Parameters.Add(New OleDbParameter("id_uziv", OleDbType.Integer)).Value = idUziv
                cmd.Parameters.Add(New OleDbParameter("nazev_polozky", OleDbType.VarChar)).Value = klic
                Dim v As Object = cmd.ExecuteScalar()
                ' No row gives Nothing and a NULL value gives DBNull, and both return the default;
                ' a stored empty string returns "".
                If v Is Nothing OrElse v Is DBNull.Value Then Return defValue
                Return v.ToString()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Works as an upsert: UPDATE first, then INSERT only when no row was affected.
    ''' </summary>
    Public Shared Sub SetForUser(ByVal connStr As String, ByVal klic As String, ByVal idUziv As Integer, ByVal hodnota As String)
        If String.IsNullOrEmpty(connStr) Then Return
        Using cn As New OleDbConnection(connStr)
            cn.Open()
            Using cmd As New OleDbCommand("UPDATE sau_uziv_nast SET hodnota = ? WHERE id_uziv = ? AND nazev_polozky = ?", cn)
                ' Added in the order hodnota, id_uziv, nazev_polozky to match the UPDATE
                ' placeholders; the INSERT below needs a different order.
                cmd.Parameters.Add(New OleDbParameter("hodnota", OleDbType.VarChar)).Value = hodnota
                cmd.Parameters.Add(New OleDbParameter("id_uziv", OleDbType.Integer)).Value = idUziv
                cmd.Parameters.Add(New OleDbParameter("nazev_polozky", OleDbType.VarChar)).Value = klic
                If cmd.ExecuteNonQuery() > 0 Then Return
            End Using
            Using cmd As New OleDbCommand("INSERT INTO sau_uziv_nast (id_uziv, nazev_polozky, hodnota) VALUES (?, ?, ?)", cn)
                cmd.Parameters.Add(New OleDbParameter("id_uziv", OleDbType.Integer)).Value = idUziv
                cmd.Parameters.Add(New OleDbParameter("nazev_polozky", OleDbType.VarChar)).Value = klic
                cmd.Parameters.Add(New OleDbParameter("hodnota", OleDbType.VarChar)).Value = hodnota
                cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ''' <summary>
    ''' Global settings are rows with id_uziv 0, so a user with id 0 would share them.
    ''' </summary>
    Public Shared Function GetGlobal(ByVal connStr As String, ByVal klic As String, Optional ByVal defValue As String = "") As String
        Return GetForUser(connStr, klic, 0, defValue)
    End Function

    Public Shared Sub SetGlobal(ByVal connStr As String, ByVal klic As String, ByVal hodnota As String)
        SetForUser(connStr, klic, 0, hodnota)
    End Sub

End Class
