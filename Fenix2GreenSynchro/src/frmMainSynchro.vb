' Main window of a tool that moves data between a Fenix database and Helios Green through a
' Connector held in HConnector. The constructor stores the Fenix connection string and a
' separately supplied HegConnection (HGC), then ZobrazitNastaveni builds the Connector, fills the
' two connection text boxes and enables the work groups. Most action handlers follow one pattern:
' confirm with the user, require HConnector.Initialized, show a status label and wait cursor, run
' one blocking Connector call, then offer to open the log through btnZobrazitLog_Click. Changing
' the settings rebuilds the Connector and re-checks HGC, and a failed check closes the
' application.
Imports Syvafen.Fenix.GreenConnector

Public Class frmMainSynchro

#Region "Atributy a konstruktor"
    '-------------------------------------
    Private conStrFx As String
    ''' <summary>
    ''' Green connection passed in by the caller. It is distinct from HConnector.HegConnection, and
    ''' only the settings handler reloads and verifies it.
    ''' </summary>
    Private HGC As Syvafen.Fenix.GreenConnector.HegConnection
    ''' <summary>
    ''' Created in ZobrazitNastaveni and replaced each time that method runs. Every handler that
    ''' reaches it assumes the constructor has already assigned it.
    ''' </summary>
    Private HConnector As Syvafen.Fenix.GreenConnector.Connector

    Public Sub New(ByVal vconStrFx As String, ByVal vHGC As Syvafen.Fenix.GreenConnector.HegConnection)
        InitializeComponent()
        conStrFx = vconStrFx
        HGC = vHGC
        ' Must run after the fields are assigned, because it builds the Connector from conStrFx.
        ZobrazitNastaveni()
    End Sub

    ''' <summary>
    ''' Builds a new Connector from conStrFx and this application's assembly name and user, then
    ''' shows the server;database pair for each side. If the Connector or its HegConnection is
    ''' Nothing, the text boxes and group availability keep their previous state.
    ''' </summary>
    Private Sub ZobrazitNastaveni()
        HConnector = New Connector(conStrFx, My.Application.Info.AssemblyName, Environment.UserName)
        If Not HConnector Is Nothing AndAlso Not HConnector.HegConnection Is Nothing Then
            Dim HegConn = HConnector.HegConnection
            Me.txtFx.Text = HConnector.FxServer & ";" & HConnector.FxDatabase
            Me.txtGreen.Text = HegConn.AppServer & ";" & HegConn.DbProfil
            ' Group availability follows the Connector's own HegConnection.UseGreen here. The
            ' settings handler later overrides it from HGC.UseGreen.
            NastavitDostupnostFunkci(HegConn.UseGreen)
        End If
    End Sub

    ''' <summary>
    ''' The checkbox only mirrors the flag. The three group boxes are enabled or disabled together,
    ''' so all of their buttons are switched at once.
    ''' </summary>
    Private Sub NastavitDostupnostFunkci(ByVal UseGreen As Boolean)
        chkPouzivatGreen.Checked = UseGreen
        grbSynchro.Enabled = UseGreen
        grbPlaKal.Enabled = UseGreen
        grbRozpocet.Enabled = UseGreen
    End Sub

    ''' <summary>
    ''' Returns True only when DejSeznamDuplicitnichIc yields an empty list. With withForm set and
    ''' at least one duplicate, it first shows the list modally. Callers pass False to get only the
    ''' yes/no answer and then ask the user themselves.
    ''' </summary>
    Private Function KontrolaDuplicitnichIc(Optional ByVal withForm As Boolean = True) As Boolean
        Dim list As List(Of DuplicitniIco) = DuplicitniIcoList.DejSeznamDuplicitnichIc()
        If withForm AndAlso list.Count > 0 Then
            Dim frm As New frmDuplicitniIca(list)
            frm.ShowDialog()
            frm.Dispose()
        End If
        ' Example: a list of 3 entries gives Count = 3, so the method returns False and the caller
        ' treats the database as having duplicates.
        Return CBool(IIf(list.Count = 0, True, False))
    End Function

    ''' <summary>
    ''' Runs the settings dialog, and on OK reloads the Fenix string and rebuilds the Connector.
    ''' Whatever the dialog result, it then reloads and verifies HGC, and a failed verification
    ''' exits the application.
    ''' </summary>
    Private Sub btnConnSettings_Click(sender As Object, e As EventArgs) Handles btnConnSettings.Click

        Cursor = Cursors.WaitCursor
        Dim Frm As New frmFxSettings()
        Frm.ShowDialog()
        If Frm.DialogResult = DialogResult.OK Then
            ' The dialog is expected to have saved the new settings. Starter.GetFxConStr reads the
            ' string that all later steps use.
            conStrFx = Starter.GetFxConStr()
            ' Re-initialises the existing Connector with the new string so the user is warned on
            ' failure. ZobrazitNastaveni then replaces that instance with a freshly built one
            ' regardless of the outcome.
            If Not HConnector.InitializeAndVerifyConnections(Me.conStrFx, My.Application.Info.AssemblyName, Environment.UserName, True) Then
                MsgBox("Nastavení NEBYLO úspěšně ověřeno", vbExclamation, "Pozor")
            End If
            ZobrazitNastaveni()
        End If
        Frm.Dispose()

        ' Kontrola HG připojení
        HGC.LoadSavedSettings(conStrFx)

        ' Runs even when the dialog was cancelled. From here on, group availability reflects
        ' HGC.UseGreen rather than the value set in ZobrazitNastaveni.
        NastavitDostupnostFunkci(HGC.UseGreen)
        Dim Chyba As String = ""
        ' VerifyHeGConnect receives Chyba, and its contents are appended to the fatal message.
        If Not Me.HGC.VerifyHeGConnect(Chyba) Then
            ' The cursor is reset before the message box so the user is not left with a wait
            ' cursor during the dialog.
            Cursor = Cursors.Default
            MsgBox("Nebylo nastaveno platné připojení k Helios Green - aplikace bude nyní ukončena" & vbNewLine & Chyba, MsgBoxStyle.Critical, "Pozor")
            ' Application.Exit does not stop this method, so the cursor reset below still runs.
            Application.Exit()
        End If
        Cursor = Cursors.Default

    End Sub

#End Region

#Region "Handlery Tlačítek"
    '=============================

    Private Sub btnSynchroEksub_Click(sender As Object, e As EventArgs) Handles btnSynchroEksub.Click, Button1.Click

        ' This handler also serves Button1. Duplicate IČ values do not block the run. The No
        ' button is the default, so pressing Enter cancels.
        If Not KontrolaDuplicitnichIc(False) Then
            If MsgBox("Fenixová databáze obsahuje duplicitní IČa - opravdu chcete pokračovat?", vbCritical + vbYesNo + vbDefaultButton2, "Pozor") = vbNo Then
                Return
            End If
        End If

        If MsgBox("Opravdu chcete nyní spustit vzájemnou synchronizaci Ekonomických subjektů a Organizací?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            ' Initialized gates every call that needs both connections. Without it the user only
            ' gets an error message.
            If Me.HConnector.Initialized Then
                Cursor = Cursors.WaitCursor
                Dim lbl As Windows.Forms.Label = lblAktualniOperace
                lbl.Text = "Probíhá synchronizace Ekonomických subjektů a Organizací ..."
                lbl.Visible = True
                ' Refresh forces the label to repaint now, because the UI thread stays busy in the
                ' synchronous call that follows.
                lbl.Refresh()
                ' The progress form is neither shown nor closed here; it is handed to Synchronize
                ' as it is.
                Dim frm As New frmProgress()
                Me.HConnector.Synchronize(frm)
                lbl.Visible = False
                Cursor = Cursors.Default
                If MsgBox("Synchronizace dokončena" & vbNewLine & "Chcete nyní otevřít log o synchronizaci?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
                    btnZobrazitLog_Click(sender, e)
                End If
            Else
                MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            End If

        End If

    End Sub

    ''' <summary>
    ''' Same flow as the Eksub synchronisation, but it runs the initial one-way transfer of Fenix
    ''' subjects not yet in Green. This handler also serves Button2.
    ''' </summary>
    Private Sub btnNaplnitOrganizace_Click(sender As Object, e As EventArgs) Handles btnNaplnitOrganizace.Click, Button2.Click

        If Not KontrolaDuplicitnichIc(False) Then
            If MsgBox("Fenixová databáze obsahuje duplicitní IČa - opravdu chcete pokračovat?", vbCritical + vbYesNo + vbDefaultButton2, "Pozor") = vbNo Then
                Return
            End If
        End If

        If MsgBox("Opravdu chcete nyní spustit prvotní přenos Ekonomických subjektů z Fenix do Organizací Helios Green?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            If Me.HConnector.Initialized Then
                Cursor = Cursors.WaitCursor
                Dim lbl As Windows.Forms.Label = lblAktualniOperace
                lbl.Text = "Probíhá prvotní naplnění Organizací ..."
                lbl.Visible = True
                lbl.Refresh()
                Me.HConnector.PrenestNepreneseneEksubDoHeg()
                lbl.Visible = False
                Cursor = Cursors.Default
                If MsgBox("Prvotní přenos ekonomických subjektů dokončen" & vbNewLine & "Chcete nyní otevřít protokol o přenosu?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
                    btnZobrazitLog_Click(sender, e)
                End If
            Else
                MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            End If
        End If

    End Sub

    Private Sub btnAbout_Click(sender As Object, e As EventArgs) Handles btnAbout.Click
        Cursor = Cursors.WaitCursor
        ' The shared About form is only relabelled for this tool and centred on the main window
        ' before being shown modally.
        Dim About As New Syvafen.Fenix.SpolecneKlient.frmAbout()
        About.lblNazevApp.Text = "Green Connector - Synchronizace"
        About.StartPosition = FormStartPosition.CenterParent
        Cursor = Cursors.Default

        About.ShowDialog()
        About.Dispose()
    End Sub

#Region " LOG Události o synchronizaci"
    '------------------------------------

    Private Sub btnEksubLogAktual_Click(sender As Object, e As EventArgs) Handles btnEksubLogAktual.Click
        ' Today's log is expected in the application folder as yyyy-MM-dd_Synchro.log. The
        ' synchronisation handlers build the same name when they pass a log path.
        Dim LogFile As String = My.Application.Info.DirectoryPath & "\" & Format(Now, "yyyy-MM-dd") & "_Synchro.log"
        If IO.File.Exists(LogFile) Then
            ' Opens the log file through Process.Start.
            System.Diagnostics.Process.Start(LogFile)
        Else
            If MsgBox("Aktuální protokol" & vbNewLine & LogFile & vbNewLine & "nebyl nalezen." & vbNewLine & vbNewLine & "Chcete otevřít starší protokoly?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
                ' Falls back to the file picker so the user can choose a log from another day.
                btnEksubLogOld_Click(sender, e)
            End If
        End If
    End Sub

    Private Sub btnEksubLogOld_Click(sender As Object, e As EventArgs) Handles btnEksubLogOld.Click
        Dim ofd As New OpenFileDialog
        ofd.InitialDirectory = My.Application.Info.DirectoryPath
        ofd.Filter = "LOG soubory(*.log)|*.log"
        ofd.FilterIndex = 1
        ' RestoreDirectory puts the process working directory back after the dialog, so browsing
        ' elsewhere does not change later relative paths.
        ofd.RestoreDirectory = True
        If ofd.ShowDialog() = DialogResult.OK Then
            System.Diagnostics.Process.Start(ofd.FileName)
        End If
        ofd.Dispose()
        ofd = Nothing
    End Sub

#End Region

#Region " Platební kalendáře"
    '--------------------------
    Private Sub btnPKnacist_Click(sender As Object, e As EventArgs) Handles btnPKnacist.Click
        If MsgBox("Opravdu chcete nyní přenést Platební kalendáře z Helios Green do Fenix ?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            Dim PocetOk As Integer = 0
            If Me.HConnector.Initialized Then
                Cursor = Cursors.WaitCursor
                Dim lbl As Windows.Forms.Label = lblAktualniOperace
                lbl.Text = "Probíhá přenos Platebních kalendářů ..."
                lbl.Visible = True
                lbl.Refresh()
                ' Nothing is passed as the argument. The returned count of calendars loaded into
                ' Fenix is reported to the user.
                PocetOk = Me.HConnector.AktualizujPlatebniKalendarDleHeG(Nothing)
                lbl.Visible = False
                Cursor = Cursors.Default
                If MsgBox("Přenos Platebních kalendářů dokončen -" & vbNewLine & "počet načtených PK do Fenixu: " & PocetOk.ToString &
                      vbNewLine & vbNewLine & "Chcete nyní otevřít log událostí?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
                    btnZobrazitLog_Click(sender, e)
                End If
            Else
                MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            End If
        End If

    End Sub

    ''' <summary>
    ''' Also serves Button3 and is called directly at the end of other handlers. It requires only
    ''' FenixReady, not Initialized, so the log can be shown when just the Fenix side is configured.
    ''' </summary>
    Private Sub btnZobrazitLog_Click(sender As Object, e As EventArgs) Handles btnZobrazitLog.Click, Button3.Click
        If Me.HConnector.FenixReady Then
            Cursor = Cursors.WaitCursor
            Me.HConnector.ZobrazLog()
            Cursor = Cursors.Default
        Else
            MsgBox("Nejsou správně nastaveny parametry připojení Fenix - akci nelze provést", vbCritical, "Pozor")
        End If
    End Sub


#End Region

#End Region

    Private Sub btnDuplicitniIca_Click(sender As Object, e As EventArgs) Handles btnDuplicitniIca.Click, Button4.Click
        ' With withForm True, duplicates are shown in their own dialog. The confirmation box
        ' appears only when there are none.
        If KontrolaDuplicitnichIc(True) Then
            MsgBox("Fenixová databáze neobsahuje duplicitní IČa", MsgBoxStyle.Information, "Ok")
        End If
    End Sub

    ''' <summary>
    ''' Requires a working Green connection. The detail form receives the current conStrFx and the
    ''' current Connector instance.
    ''' </summary>
    Private Sub btnEksubyOrganizace_Click(sender As Object, e As EventArgs) Handles btnEksubyOrganizace.Click, Button5.Click
        If Not Me.HConnector.Initialized Then
            MsgBox("Nelze zobrazit, protože není nastaveno platné spojení na Helios Green", MsgBoxStyle.Exclamation, "Pozor")
            Return
        End If

        ' Using disposes the modal form once it is closed.
        Using frm As New Syvafen.Fenix.GreenConnector.frmOrganizaceEksuby(conStrFx, Me.HConnector)
            frm.ShowDialog()
        End Using

    End Sub

    ''' <summary>
    ''' Also serves Button6 and applies the same Initialized guard before opening the
    ''' pre-synchronisation info form with the same two inputs.
    ''' </summary>
    Private Sub btnPoctySynchro_Click(sender As Object, e As EventArgs) Handles btnPoctySynchro.Click, Button6.Click
        If Not Me.HConnector.Initialized Then
            MsgBox("Nelze zobrazit, protože není nastaveno platné spojení na Helios Green", MsgBoxStyle.Exclamation, "Pozor")
            Return
        End If

        Using frm As New frmPreSynchroInfo(conStrFx, Me.HConnector)
            frm.ShowDialog()
        End Using

    End Sub

    Private Sub btnTest_Click(sender As Object, e As EventArgs) Handles btnTest.Click
        Dim chyba As String = ""
        ' Calls PcZapisSkutecneVyplaceneZalohy with fixed literal arguments, then shows either Ok
        ' or whatever text chyba holds after the call.
        If Me.HConnector.PcZapisSkutecneVyplaceneZalohy(12345, 123.45, Now, 335100, "CZK", chyba) Then
            MsgBox("Ok")
        Else
            MsgBox(chyba, MsgBoxStyle.Critical, "Chyba")
        End If
    End Sub

    ''' <summary>
    ''' Unlike the Eksub handlers, this one skips the duplicate IČ check and asks for confirmation
    ''' before testing Initialized.
    ''' </summary>
    Private Sub btnSynchroDluznik_Click(sender As Object, e As EventArgs) Handles btnSynchroDluzniky.Click
        If MsgBox("Opravdu chcete nyní spustit synchronizaci Dlužníků Fenix do Organizací?", vbQuestion + vbYesNo, "Pozor") <> vbYes Then Return

        If Not Me.HConnector.Initialized Then
            MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            Return
        End If

        Cursor = Cursors.WaitCursor
        Dim lbl As Windows.Forms.Label = lblAktualniOperace
        lbl.Text = "Probíhá synchronizace Dlužníků Fenix do Organizací ..."
        lbl.Visible = True
        lbl.Refresh()

        Dim frm As New frmProgress()
        If Not frm Is Nothing Then
            ' The progress form is shown modelessly and primed before the long call, because the
            ' connector receives it to report progress.
            frm.Show()
            frm.Zobraz("Spuštěna synchronizace", "", 0)
        End If

        ' The log path passed here has the same name that btnEksubLogAktual_Click looks for.
        Me.HConnector.AktualizujDluznikyDoGreenu(My.Application.Info.DirectoryPath & "\" & Format(Now, "yyyy-MM-dd") & "_Synchro.log", frm)

        If Not frm Is Nothing Then
            ' Closed here because this handler opened it.
            frm.Close()
        End If

        lbl.Visible = False
        Cursor = Cursors.Default

        If MsgBox("Synchronizace dokončena" & vbNewLine & "Chcete nyní otevřít log o synchronizaci?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            btnZobrazitLog_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Same sequence as the debtor synchronisation, applied to claim types written into the Green
    ''' prescription books.
    ''' </summary>
    Private Sub btnSynchroTypyPohledavek_Click(sender As Object, e As EventArgs) Handles btnSynchroTypyPohledavek.Click
        If MsgBox("Opravdu chcete nyní spustit synchronizaci Typů pohledávek do Knih předpisů?", vbQuestion + vbYesNo, "Pozor") <> vbYes Then Return

        If Not Me.HConnector.Initialized Then
            MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            Return
        End If

        Cursor = Cursors.WaitCursor
        Dim lbl As Windows.Forms.Label = lblAktualniOperace
        lbl.Text = "Probíhá synchronizace Typů pohledávek do Knih předpisů ..."
        lbl.Visible = True
        lbl.Refresh()

        Dim frm As New frmProgress()
        If Not frm Is Nothing Then
            frm.Show()
            frm.Zobraz("Spuštěna synchronizace", "", 0)
        End If

        Me.HConnector.AktualizovatKnihyDoGreenu(My.Application.Info.DirectoryPath & "\" & Format(Now, "yyyy-MM-dd") & "_Synchro.log", frm)

        If Not frm Is Nothing Then
            frm.Close()
        End If

        lbl.Visible = False
        Cursor = Cursors.Default

        If MsgBox("Synchronizace dokončena" & vbNewLine & "Chcete nyní otevřít log o synchronizaci?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            btnZobrazitLog_Click(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' Same sequence again, for Fenix prescriptions going to Green prescriptions, with the same
    ''' dated log path.
    ''' </summary>
    Private Sub btnSynchroPredpisy_Click(sender As Object, e As EventArgs) Handles btnSynchroPredpisy.Click
        If MsgBox("Opravdu chcete nyní spustit synchronizaci Předpisů (OcPlatba) Fenix do Předpisy FG?", vbQuestion + vbYesNo, "Pozor") <> vbYes Then Return

        If Not Me.HConnector.Initialized Then
            MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            Return
        End If

        Cursor = Cursors.WaitCursor
        Dim lbl As Windows.Forms.Label = lblAktualniOperace
        lbl.Text = "Probíhá synchronizace Předpisů (OcPlatba) Fenix do Předpisy FG ..."
        lbl.Visible = True
        lbl.Refresh()

        Dim frm As New frmProgress()
        If Not frm Is Nothing Then
            frm.Show()
            frm.Zobraz("Spuštěna synchronizace", "", 0)
        End If

        Me.HConnector.AktualizovatPredpisyDoGreenu(My.Application.Info.DirectoryPath & "\" & Format(Now, "yyyy-MM-dd") & "_Synchro.log", frm)

        If Not frm Is Nothing Then
            frm.Close()
        End If

        lbl.Visible = False
        Cursor = Cursors.Default

        If MsgBox("Synchronizace dokončena" & vbNewLine & "Chcete nyní otevřít log o synchronizaci?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            btnZobrazitLog_Click(sender, e)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the three handlers above, this one passes a new progress form that is neither shown
    ''' nor closed here, and no log path. The Connector method receives only the form.
    ''' </summary>
    Private Sub btnSynchroProhVse_Click(sender As Object, e As EventArgs) Handles btnSynchroProhVse.Click
        If MsgBox("Opravdu chcete spustit celkovou synchronizaci pohledávek Fenix do FG?", vbQuestion + vbYesNo, "Pozor") <> vbYes Then Return

        If Not Me.HConnector.Initialized Then
            MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            Return
        End If

        Cursor = Cursors.WaitCursor
        Dim lbl As Windows.Forms.Label = lblAktualniOperace
        lbl.Text = "Probíhá celková synchronizace pohledávek Fenix do FG ..."
        lbl.Visible = True
        lbl.Refresh()

        Dim frm As New frmProgress()
        Me.HConnector.SynchronizePohledavek(frm)

        lbl.Visible = False
        Cursor = Cursors.Default

        If MsgBox("Synchronizace dokončena" & vbNewLine & "Chcete nyní otevřít log o synchronizaci?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            btnZobrazitLog_Click(sender, e)
        End If
    End Sub


    ''' <summary>
    ''' Runs in the opposite direction, from Green enforcement prescriptions into Fenix claims. It
    ''' uses the same unshown progress-form pattern as the claim synchronisation.
    ''' </summary>
    Private Sub btnSynchroPreVyp_Click(sender As Object, e As EventArgs) Handles btnSynchroPreVyp.Click
        If MsgBox("Opravdu chcete spustit celkovou synchronizaci předpisů z Vymáhání Green do pohledávek Fenix?", vbQuestion + vbYesNo, "Pozor") <> vbYes Then Return

        If Not Me.HConnector.Initialized Then
            MsgBox("Nejsou správně nastaveny parametry připojení - akci nelze provést", vbCritical, "Pozor")
            Return
        End If

        Cursor = Cursors.WaitCursor
        Dim lbl As Windows.Forms.Label = lblAktualniOperace
        lbl.Text = "Probíhá celková synchronizace předpisů z Vymáhání do pohledávek Fenix ..."
        lbl.Visible = True
        lbl.Refresh()

        Dim frm As New frmProgress()
        Me.HConnector.SynchronizePredpisuVyp(frm)

        lbl.Visible = False
        Cursor = Cursors.Default

        If MsgBox("Synchronizace dokončena" & vbNewLine & "Chcete nyní otevřít log o synchronizaci?", vbQuestion + vbYesNo, "Pozor") = vbYes Then
            ' Passes the original sender and event args through, so the log check uses the same
            ' FenixReady test as a direct click.
            btnZobrazitLog_Click(sender, e)
        End If
    End Sub
End Class
