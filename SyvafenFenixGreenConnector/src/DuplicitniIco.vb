''' <summary>
''' IČO, které ve Fenix nese víc ekonomických subjektů, a kolik jich je.
''' </summary>
Public Class DuplicitniIco
    Public Property Ico As Decimal
    Public Property Pocet As Integer
End Class

Public NotInheritable Class DuplicitniIcoList
    ''' <summary>
    ''' Duplicitní IČa v ekonomických subjektech (nad ConnectionKeeper.ConnString); prázdný seznam, když nejsou.
    ''' </summary>
    Public Shared Function DejSeznamDuplicitnichIc() As List(Of DuplicitniIco)
        Dim list As New List(Of DuplicitniIco)
        Using cn As New OleDbConnection(ConnectionKeeper.ConnString)
            cn.Open()
            Using cmd As New OleDbCommand("SELECT ico, COUNT(*) FROM eksub WHERE ico IS NOT NULL GROUP BY ico HAVING COUNT(*) > 1 ORDER BY ico", cn),
                  reader As OleDbDataReader = cmd.ExecuteReader()
                While reader.Read()
                    ' Column 0 is the grouped ico and column 1 the COUNT(*); CDec and CInt convert
                    ' whatever numeric types the provider returns.
                    list.Add(New DuplicitniIco With {.Ico = CDec(reader(0)), .Pocet = CInt(reader(1))})
                End While
            End Using
        End Using
        Return list
    End Function
End Class

''' <summary>
''' Ekonomický subjekt Fenix pro přehled duplicit.
''' </summary>
Public Class EksubFx
    Public Property Id As Integer
    Public Property Ico As Decimal
    Public Property Nazev As String
End Class

Public NotInheritable Class EksubFxList
    ''' <summary>
    ''' Returns every eksub row whose ico equals the argument, ordered by id_eksub; an IČO with no
    ''' rows gives an empty list.
    ''' </summary>
    Public Shared Function DejEksubyProIco(ByVal ico As Decimal) As List(Of EksubFx)
        Dim list As New List(Of EksubFx)
        Using cn As New OleDbConnection(ConnectionKeeper.ConnString)
            cn.Open()
            Using cmd As New OleDbCommand("SELECT id_eksub, ico, nazev FROM eksub WHERE ico = ? ORDER BY id_eksub", cn)
                ' OLE DB binds the single "?" marker by position, so the parameter name is not
                ' what links it.
                cmd.Parameters.Add(New OleDbParameter("ico", ico))
                Using reader As OleDbDataReader = cmd.ExecuteReader()
                    While reader.Read()
                        list.Add(New EksubFx With {.Id = CInt(reader(0)), .Ico = CDec(reader(1)), .Nazev = DbVal.ToStr(reader(2))})
                    End While
                End Using
            End Using
        End Using
        Return list
    End Function
End Class
