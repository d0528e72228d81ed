' Caches, in shared fields, the time and identifier of the last update recorded in the
' ire_aktualizace table. Refresh reloads both values from the database, and Nastavit replaces the
' table's content with a single row and then calls Refresh. The lazily created instance exists
' only to trigger the first Refresh.
Imports Syvafen.Fenix.SpolecneKlient
Public Class PosledniAktualizace

   Private Shared _PosledniAktualizace As PosledniAktualizace
   ''' <summary>
   ''' Nothing for a Date is its minimum value, which DatumCasText treats as not yet determined and
   ''' shows as "&lt;nezjištěno&gt;".
   ''' </summary>
   Private Shared _DatumCas As Date = Nothing
   ''' <summary>
   ''' Stays -1 until Refresh reads a row.
   ''' </summary>
   Private Shared _LastId As Long = -1

   Private Sub New()
      Refresh()
   End Sub

   Public Shared ReadOnly Property DatumCas() As Date
      Get
         Return _DatumCas
      End Get
   End Property

   Public Shared ReadOnly Property DatumCasText() As String
      Get
         Return IIf(_DatumCas = Nothing, "<nezjištěno>", Format(_DatumCas, "dd.MM.yyyy HH:mm")).ToString()
      End Get
   End Property

   Public Shared ReadOnly Property LastId() As Long
      Get
         Return _LastId
      End Get
   End Property

   Friend Shared ReadOnly Property GetInstance() As PosledniAktualizace
      Get
         ' The first access creates the instance, whose constructor runs Refresh, so the shared
         ' values are loaded from the database at that point.
         If (_PosledniAktualizace Is Nothing) Then _PosledniAktualizace = New PosledniAktualizace
         Return _PosledniAktualizace
      End Get
   End Property


   Public Shared Sub Refresh()
      Dim sql As String = "SELECT datum_cas,last_id FROM ire_aktualizace"
      Using conn As New OleDbConnection(ConnectionKeeper.ConnString)
         conn.Open()
         Using cmd As New OleDbCommand(sql, conn)
            Using dr As OleDbDataReader = cmd.ExecuteReader()
               ' If the table holds several rows, the last one read wins; if it holds none, the
               ' previous values are kept.
               While dr.Read()
                  _DatumCas = DbVal.ToDate(dr("datum_cas"))
                  _LastId = DbVal.ToInt(dr("last_id"))
               End While
            End Using
         End Using
         conn.Close()
      End Using
   End Sub
   Friend Shared Sub Nastavit(ByVal vLastId As Long)
      Dim sql As String = "DELETE ire_aktualizace"
      Using conn As New OleDbConnection(ConnectionKeeper.ConnString)
         conn.Open()
         Using cmd As New OleDbCommand(sql, conn)
            cmd.ExecuteNonQuery()
            ' The time comes from the database server's own date function rather than the client
            ' clock, and only last_id is passed as a parameter.
            cmd.CommandText = "INSERT INTO ire_aktualizace (datum_cas, last_id) VALUES (" & DbFunkce.SQLGetDate() & ",?)"
            cmd.Parameters.Add(New OleDbParameter("last_id", OleDbType.Integer)).Value = vLastId
            cmd.ExecuteNonQuery()
         End Using
         conn.Close()
      End Using
      ' Re-reading keeps the shared fields in step with the row just written.
      Refresh()
   End Sub
End Class
