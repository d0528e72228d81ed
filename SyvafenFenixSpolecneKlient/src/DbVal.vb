''' <summary>
''' Převody hodnot z databáze: DBNull a Nothing dávají prázdnou/výchozí hodnotu.
''' </summary>
Public Module DbVal

    Public Function ToStr(ByVal hodnota As Object) As String
        If hodnota Is Nothing OrElse hodnota Is DBNull.Value Then Return ""
        Return hodnota.ToString()
    End Function

    ''' <summary>
    ''' Nothing and DBNull give 0. Anything else goes through CInt, which rounds halves to even (2.5
    ''' gives 2, 3.5 gives 4) and throws on text that is not a number or on overflow.
    ''' </summary>
    Public Function ToInt(ByVal hodnota As Object) As Integer
        If hodnota Is Nothing OrElse hodnota Is DBNull.Value Then Return 0
        Return CInt(hodnota)
    End Function

    Public Function ToShort(ByVal hodnota As Object) As Short
        If hodnota Is Nothing OrElse hodnota Is DBNull.Value Then Return 0
        ' CShort throws once the value leaves -32768..32767, so 40000 from the database fails
        ' here.
        Return CShort(hodnota)
    End Function

    Public Function ToDate(ByVal hodnota As Object) As Date
        ' Date.MinValue marks a missing date and cannot be told apart from a stored MinValue;
        ' ToNullDate keeps the difference.
        If hodnota Is Nothing OrElse hodnota Is DBNull.Value Then Return Date.MinValue
        Return CDate(hodnota)
    End Function

    Public Function ToNullDate(ByVal hodnota As Object) As Date?
        ' Nothing here is an empty Date?, not Date.MinValue.
        If hodnota Is Nothing OrElse hodnota Is DBNull.Value Then Return Nothing
        Return CDate(hodnota)
    End Function

    Public Function ToNullableInteger(ByVal hodnota As Object) As Integer?
        If hodnota Is Nothing OrElse hodnota Is DBNull.Value Then Return Nothing
        Return CInt(hodnota)
    End Function

    ''' <summary>
    ''' Výsledek dotazu zobrazí v gridu (sloupce podle dotazu).
    ''' </summary>
    Public Sub VypisSelectDoGridu(ByVal dgv As DataGridView, ByVal selectSql As String, ByVal connStr As String)
        Dim tabulka As New DataTable
        Using da As New OleDbDataAdapter(selectSql, connStr)
            ' Fill opens and closes the OLE DB connection itself.
            da.Fill(tabulka)
        End Using
        dgv.DataSource = tabulka
    End Sub

End Module
