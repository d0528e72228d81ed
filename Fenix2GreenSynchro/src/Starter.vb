Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.SpolecneKlient.Registr
Imports Syvafen.Fenix.SpolecneKlient.SpojeniDb
Imports Syvafen.Fenix.GreenConnector
Imports System.IO

''' <summary>
''' Starts the synchronization program in one of two ways: a silent run driven by command-line
''' switches, or a run with windows. Both paths call OveritUlozeneParametryPripojeniFx, which fills
''' the shared server, database, login and password fields from the ini file or the registry and
''' rebuilds _conStrFx. GetFxConStr and the window path read _conStrFx after that call, so it must
''' have run first. Exceptions go to the event log in the silent run and to a message box otherwise.
''' </summary>
Public Class Starter

    ''' <summary>
    ''' Only OveritUlozeneParametryPripojeniFx fills these fields, and each call overwrites them;
    ''' _pwd holds the decrypted password.
    ''' </summary>
    Private Shared _server As String = "", _database As String = "", _login As String = "", _pwd As String = ""
    ''' <summary>
    ''' Rebuilt on every verification even when it fails, so it is meaningful only after that
    ''' function has returned True.
    ''' </summary>
    Private Shared _conStrFx As String = ""
    Private Shared _unhandledExceptionHandler As New UnhandledExceptionHandler()


    'Vrací true pokud ověření spojení proběhne ve zdárném pořádku - vše nalezeno ... aplikace tak může přímo startovat
    Friend Shared Function OveritUlozeneParametryPripojeniFx() As Boolean
        ''Overím ini - jdv zastaral LogonProfile
        If System.IO.File.Exists(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".ini") Then
            Dim line As String = ""
            'Načtení Ini souboru
            Using sr As StreamReader = New StreamReader(SpojeniDb.IniFileName)

                ' Each line is matched by a case-sensitive prefix, and the value is everything
                ' after the first "=". For "Server=SRV1", InStr gives 7 and Mid from 8 returns
                ' "SRV1". A line without "=" yields the whole line, and a later matching line
                ' overwrites an earlier one.
                Do While sr.Peek() >= 0
                    line = sr.ReadLine()
                    If line.StartsWith("Server") Then _server = Mid(line, InStr(line, "=") + 1)
                    If line.StartsWith("Database") Then _database = Mid(line, InStr(line, "=") + 1)
                    If line.StartsWith("Login") Then _login = Mid(line, InStr(line, "=") + 1)
                    If line.StartsWith("PWD") Then _pwd = Sifrator.DecryptData(Mid(line, InStr(line, "=") + 1))
                Loop
            End Using
        Else 'Pokus ze standardní registrů
            _server = CtiSpolReg(Connector.KEY_FX_SERVER, "", Connector.SUB_KEY)
            _database = CtiSpolReg(Connector.KEY_FX_DB, "", Connector.SUB_KEY)
            _login = CtiSpolReg(Connector.KEY_FX_LOGIN, "", Connector.SUB_KEY)
            _pwd = Sifrator.DecryptData(CtiSpolReg(Connector.KEY_FX_PWD, "", Connector.SUB_KEY))
        End If
        'Ověřím připojení k Fenixu
        _conStrFx = "Provider=SQLOLEDB.1;Persist Security Info=True;Data Source=" & _server & ";Initial Catalog=" & _database & ";User ID=" & _login & ";Password=" & _pwd
        Dim errmsg As String = ""
        ' True needs both the connection-string check and the sau_uziv_nast lookup to pass;
        ' anything else falls through to False.
        If VerifyConnString(_conStrFx, errmsg, False) Then
            If ExistujeTabulka("sau_uziv_nast", New OleDbConnection(_conStrFx)) Then
                Return True
            End If
        End If
        Return False
    End Function

    'Informace jen o tom zda existuje nějaký platný string - aplikace a spuštění s těž samými parametry nemusí v konečném důsledku skončit sychronizací
    Friend Shared Function GetFxConStr() As String
        ' Verifies again on every call, rereading the ini file or the registry, and returns an
        ' empty string when the check fails.
        Return If(OveritUlozeneParametryPripojeniFx(), _conStrFx, "")
    End Function

    ''' <summary>
    ''' Returns Nothing when the ini file is missing; otherwise it returns a profile holding
    ''' whichever keys were found, parsed the same way as above.
    ''' </summary>
    Private Shared Function GetLogonProfileFromIni() As LogonProfile
        Dim L As LogonProfile = Nothing
        Dim line As String = ""
        'Načtení Ini souboru
        If System.IO.File.Exists(SpojeniDb.IniFileName) Then
            L = New LogonProfile
            Using sr As StreamReader = New StreamReader(SpojeniDb.IniFileName)
                Do While sr.Peek() >= 0
                    line = sr.ReadLine()
                    ' Any line starting with Provider selects SQLOLEDB, whatever its value.
                    If line.StartsWith("Provider") Then L.Provider = SpojeniDb.ESupportedProviders.SQLOLEDB '(není ignorace)
                    If line.StartsWith("Server") Then L.Server = Mid(line, InStr(line, "=") + 1)
                    If line.StartsWith("Database") Then L.Databaze = Mid(line, InStr(line, "=") + 1)
                    If line.StartsWith("Login") Then L.Login = Mid(line, InStr(line, "=") + 1)
                    If line.StartsWith("PWD") Then L.Pwd = Sifrator.DecryptData(Mid(line, InStr(line, "=") + 1))
                Loop
            End Using
        End If
        Return L
    End Function

    <STAThread()>
    Public Shared Function Main(ByVal commandLineArguments() As String) As Integer
        Try
            Dim DoSynch = False, DoSynchPohl = False, DoSynchPredpis = False
            If commandLineArguments.Length > 0 Then 'hodnoty jsou striktně předdefinovány!!!
                ' Switches are matched as substrings, so "/sd" turns on both DoSynch and
                ' DoSynchPohl. Arguments with no switch do nothing, and Main returns 0.
                For Each s As String In commandLineArguments
                    If s.Contains("/s") Then DoSynch = True 'režim synchronizace zúčtovaných předpisů (touto aplikací pouze pro úhrady)

                    If s.Contains("/d") Then DoSynchPohl = True 'režim synchronizace dlužníků (pohledávky) ... ignorování poslední úhrady a zobrazení pohledávky i do výše 166Kč
                    If s.Contains("/v") Then DoSynchPredpis = True 'režim synchronizace všech předpisů do budoucna (nezúčtované) + aktualizace osobních údajů
                Next
                If DoSynch Or DoSynchPohl Or DoSynchPredpis Then
                    ' The string is empty if verification fails. The runs go in the fixed order
                    ' /s, /d, /v on one Connector.
                    Dim connection As New Connector(GetFxConStr(), My.Application.Info.AssemblyName, "(auto)")
                    If DoSynch Then
                        connection.Synchronize(Nothing)
                    End If
                    If DoSynchPohl Then
                        connection.SynchronizePohledavek(Nothing)
                    End If
                    If DoSynchPredpis Then
                        connection.SynchronizePredpisuVyp(Nothing) '/v - synchronizace předpisů do budoucna (nezúčtované) + aktualizace osobních údajů (adresy a jména)
                    End If
                End If
            Else


                ' Registered before any form is shown, so it also covers exceptions raised on the
                ' UI thread by the startup forms.
                AddHandler Application.ThreadException, AddressOf _unhandledExceptionHandler.OnThreadException
                Application.EnableVisualStyles()

                My.User.InitializeWithWindowsUser()

                ' The splash is the about form with an added label; it is shown modelessly and
                ' refreshed by hand while the checks below run on this same thread.
                Cursor.Current = Cursors.WaitCursor
                Dim Ab As New frmAbout
                'lblStarting
                Dim LblStarting As New Label
                LblStarting.Text = "Starting ...."
                LblStarting.Name = "lblStarting"
                LblStarting.Visible = True
                LblStarting.Left = 12
                LblStarting.Top = 12
                LblStarting.Font = New Font(FontFamily.GenericSansSerif, 14)
                LblStarting.Refresh()
                With Ab
                    .lblNazevApp.Text = "Green Connector - Synchronizace"
                    .Controls.Add(LblStarting)
                    .StartPosition = FormStartPosition.CenterScreen
                    .Show()
                    .Refresh()
                    Dim connection As New HegConnection()

                    ' Failing Fenix settings get one retry through the settings dialog. On success
                    ' this branch reaches the main form without calling LoadSavedSettings.
                    If Not OveritUlozeneParametryPripojeniFx() Then
                        'Nebylo možno použít parametr ani uložené hodnoty přejd eme k zadání parametrů pro připojení
                        Ab.Close()
                        Dim myF As New frmFxSettings With {.StartPosition = FormStartPosition.CenterScreen}
                        myF.ShowDialog()
                        If Not OveritUlozeneParametryPripojeniFx() Then
                            'Po nastavení parametrů je to stále ještě špatně
                            MsgBox("Nebylo nastaveno platné připojení k databázi Fenix - aplikace bude nyní ukončena", MsgBoxStyle.Critical, "Pozor")
                            Application.Exit()
                            Return -1
                        End If
                        'Vše v pořádku a můžeme načíst data z FENIXu
                    Else

                        connection.LoadSavedSettings(_conStrFx)

                        Dim Msg As String = ""
                        ' After the dialog, Helios Green is checked again only when UseGreen is
                        ' set; otherwise startup continues even though the first check failed.
                        If Not connection.VerifyHeGConnect(Msg) Then
                            Ab.Close()
                            Dim FS As New frmFxSettings
                            FS.ShowDialog()
                            ' GetFxConStr verifies again, so values changed in the dialog are
                            ' reread; it passes an empty string if Fenix no longer verifies.
                            connection.LoadSavedSettings(GetFxConStr())
                            If connection.UseGreen Then
                                If Not connection.VerifyHeGConnect(Msg) Then
                                    MsgBox("Nebylo nastaveno platné připojení k Helios Green - aplikace bude nyní ukončena" & vbCrLf & Msg, MsgBoxStyle.Critical, "Pozor")
                                    Application.Exit()
                                    Return -1
                                End If
                            End If
                        End If
                    End If

                    Ab.Close()
                    ' Main returns 0 once this modal form closes.
                    Dim FS2 As New frmMainSynchro(_conStrFx, connection)
                    FS2.ShowDialog()

                End With
            End If
        Catch ex As Exception
            ' A silent run logs to the GreenConnector source with its first argument and returns
            ' -1; a window run shows the message and returns 0.
            If commandLineArguments.Length > 0 Then
                EventLog.WriteEntry("GreenConnector", "Fatální výjimka:" & vbCrLf & ex.ToString & ", parametr " & commandLineArguments(0).ToString, EventLogEntryType.Error)
                Return -1
            Else
                MsgBox("Fatální výjimka:" & vbCrLf & ex.ToString, MsgBoxStyle.Critical)
            End If
        End Try

    End Function

End Class
