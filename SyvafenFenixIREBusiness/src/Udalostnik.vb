' Writes one description into the sau_logfenix table, taking each key from SpojeniDb.GetNextID. A
' failure whose message names PKSAU_LOGFENIX is treated as a key collision and retried with a
' fresh key. Any other failure is rolled back and rethrown, wrapped in a new exception.
' UdalostList.ZapisUdalost calls this after its own ire_log insert.
Imports System.Data.OleDb
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.IRE

''' <summary>
''' Zajišťuje zápisy aktivit do wFenix logu (sau_logfenix)
''' </summary>
Friend Class Udalostnik

#Region " Udalosti "

    Friend Shared Sub LogFenixEvent(Description As String)
        Dim uziv As String = " "
        If PrihlasenaOsoba.UzivatelFx IsNot Nothing Then
            uziv = Left(PrihlasenaOsoba.UzivatelFx.Login & " ", 20)
        Else
            ' Without a Fenix login, the Windows account name from My.User is recorded instead,
            ' padded and cut to 20 characters.
            uziv = Left(My.User.Name & " ", 20)
        End If
        Dim transakce As OleDbTransaction = Nothing
        Dim klic As Integer = 0
        Dim pocitadlo As Integer = 0

        Dim pokus As Integer = 10
        Using spojeni As New OleDbConnection(SpolecneKlient.ConnectionKeeper.ConnString)
            ' klic stays 0 until a commit succeeds. Because pocitadlo runs from 0 to 10, at most
            ' 11 attempts are made, and after the last collision the method returns without
            ' writing or throwing.
            While pocitadlo <= pokus AndAlso klic = 0
                Try
                    ' The connection is closed after every attempt, whether it succeeds or fails,
                    ' because calling Open on an already open OleDbConnection throws.
                    spojeni.Open()
                    transakce = spojeni.BeginTransaction(IsolationLevel.ReadCommitted)
                    klic = CInt(SpojeniDb.GetNextID("sau_logfenix", "klic", spojeni, transakce))
                    Using prikaz As New OleDbCommand("INSERT INTO sau_logfenix (klic ,popis ,uloha ,login_uziv ,info ,datum ,cas, vazba_typ)VALUES (?,?,?, ?,?,?, ?, ?)", spojeni, transakce)
                        prikaz.Parameters.Add(New OleDbParameter("@klic", OleDbType.Integer)).Value = klic
                        prikaz.Parameters.Add(New OleDbParameter("@popis", OleDbType.VarChar)).Value = Left(Description, 250)
                        prikaz.Parameters.Add(New OleDbParameter("@uloha", OleDbType.Char)).Value = "IRE"
                        prikaz.Parameters.Add(New OleDbParameter("@login_uziv", OleDbType.VarChar)).Value = uziv
                        prikaz.Parameters.Add(New OleDbParameter("@info", OleDbType.Char)).Value = "I"
                        prikaz.Parameters.Add(New OleDbParameter("@datum", OleDbType.Date)).Value = Now
                        ' datum gets the full Now, while cas holds the time again as HH:mm:ss
                        ' text.
                        prikaz.Parameters.Add(New OleDbParameter("@cas", OleDbType.Char)).Value = Now.ToString("HH:mm:ss")
                        prikaz.Parameters.Add(New OleDbParameter("@vazba_typ", OleDbType.VarChar)).Value = ""

                        prikaz.ExecuteNonQuery()
                        transakce.Commit()
                    End Using
                    spojeni.Close()
                Catch ex As Exception
                    If UCase(ex.Message).Contains("PKSAU_LOGFENIX") Then
                        klic = 0
                        pocitadlo = pocitadlo + 1
                        Try
                            If transakce IsNot Nothing Then transakce.Rollback()
                            spojeni.Close()
                        Catch
                        End Try
                    Else
                        Try
                            If transakce IsNot Nothing Then transakce.Rollback()
                            spojeni.Close()
                        Catch
                        End Try
                        ' The original exception is kept as InnerException behind a message that
                        ' names sau_logfenix.
                        Throw New Exception("Nastala chyba při záznamu události do sau_logfenix" & vbCrLf & ex.Message, ex)
                    End If
                End Try
            End While
        End Using
    End Sub

#End Region

End Class
