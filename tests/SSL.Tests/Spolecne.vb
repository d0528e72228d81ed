Imports System.Linq
Imports System.Reflection
Imports System.Windows.Forms
Imports Xunit

' The records-service connectors share the user's registry key and the database: one test at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

Public Module Spolecne

    Public Const GConnect As String = "ODBC;DSN=Fenix;SERVER=127.0.0.1;DATABASE=fenix;UID=fenix;PWD=fenix"
    Public ReadOnly ConStr As String = Syvafen.Fenix.SpolecneKlient.SpojeniDb.GetNetConstrFromDsnConnect(GConnect)

    ''' <summary>A Fenix user (table uzivatel) with no per-user settings.</summary>
    Public Sub Uzivatel(id As Integer, login As String)
        Prikaz("DELETE FROM uzivatel WHERE id_uziv = ? OR login_uziv = ?", id, login)
        Prikaz("INSERT INTO uzivatel (id_uziv, login_uziv, popis_uziv) VALUES (?, ?, ?)", id, login, "Test " & login)
        Prikaz("DELETE FROM sau_uziv_nast WHERE id_uziv = ?", id)
    End Sub

    Public Function Prikaz(sql As String, ParamArray hodnoty As Object()) As Object
        Using cn As New OleDbConnection(ConStr)
            cn.Open()
            Using cmd As New OleDbCommand(sql, cn)
                For Each h In hodnoty
                    cmd.Parameters.AddWithValue("p", h)
                Next
                If sql.StartsWith("SELECT") Then Return cmd.ExecuteScalar()
                Return cmd.ExecuteNonQuery()
            End Using
        End Using
    End Function

    ''' <summary>
    ''' Runs akce while the windows it opens are served on this thread: each message box is noted
    ''' (its text) and answered with odpoved; any other form is passed to obsluha until it returns True.
    ''' </summary>
    Public Function Okna(akce As Action, Optional obsluha As Func(Of Form, Boolean) = Nothing, Optional odpoved As DialogResult = DialogResult.OK) As List(Of String)
        Dim zpravy As New List(Of String)
        Dim hotove As New HashSet(Of Form)
        Dim timer As New Timer With {.Interval = 150}
        AddHandler timer.Tick,
            Sub()
                For Each f In Application.OpenForms.Cast(Of Form)().ToList()
                    If Not f.Visible OrElse hotove.Contains(f) Then Continue For
                    If f.GetType().Name = "MessageBoxForm" Then
                        hotove.Add(f)
                        zpravy.Add(CStr(f.GetType().GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f)))
                        f.DialogResult = odpoved
                        f.Close()
                    ElseIf obsluha IsNot Nothing Then
                        hotove.Add(f)
                        If Not obsluha(f) Then hotove.Remove(f)
                    End If
                Next
            End Sub
        timer.Start()
        Try
            akce()
        Finally
            timer.Stop()
            timer.Dispose()
        End Try
        Return zpravy
    End Function

    ''' <summary>A field (control) of a form, found by name.</summary>
    Public Function Pole(Of T)(f As Object, nazev As String) As T
        Dim vazby = BindingFlags.NonPublic Or BindingFlags.Instance Or BindingFlags.Public
        Dim p = f.GetType().GetProperty(nazev, vazby)
        Return CType(If(p IsNot Nothing, p.GetValue(f), f.GetType().GetField(nazev, vazby).GetValue(f)), T)
    End Function

End Module
