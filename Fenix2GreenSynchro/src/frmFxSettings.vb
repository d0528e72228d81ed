' Edits and tests the connection settings for Helios Fenix (server, database, login, password) and
' Helios Green (application server, login, password, database profile, use flag). The Fenix values
' go either to an ini file or through Registr, depending on the selected radio button, with the
' password passed through Sifrator. Green settings are read and written by HegConnection using
' Starter.GetFxConStr. Each action saves the Fenix values first and runs
' Starter.OveritUlozeneParametryPripojeniFx, and the Green settings are loaded or saved only when
' that check passes.
Imports System.IO
Imports Syvafen.Fenix.GreenConnector
Imports Microsoft.Win32
Imports Syvafen.Fenix.SpolecneKlient

Public Class frmFxSettings

#Region "functions"

    ''' <summary>
    ''' Whether the ini file exists is checked at a path beside the executable, but the file
    ''' actually read is SpojeniDb.IniFileName.
    ''' </summary>
    Private Sub LoadSettingsFx()
        If File.Exists(My.Application.Info.DirectoryPath & "\" & My.Application.Info.AssemblyName & ".ini") Then
            Dim cTextLine As String = ""
            Using sr = New StreamReader(SpojeniDb.IniFileName)
                While sr.Peek() >= 0
                    cTextLine = sr.ReadLine
                    ' Keys are matched by case-sensitive prefix, and the value is everything after
                    ' the first "=". For "Login=adm", InStr gives 6 and Mid from 7 gives "adm". A
                    ' line with no "=" makes InStr return 0, so the whole line is taken. Unknown
                    ' lines are ignored, and for a repeated key the last one wins.
                    If cTextLine.StartsWith("Server") Then txtServerFx.Text = Mid(cTextLine, InStr(cTextLine, "=") + 1)
                    If cTextLine.StartsWith("Database") Then txtDatabaseFx.Text = Mid(cTextLine, InStr(cTextLine, "=") + 1)
                    If cTextLine.StartsWith("Login") Then txtLoginFx.Text = Mid(cTextLine, InStr(cTextLine, "=") + 1)
                    If cTextLine.StartsWith("PWD") Then txtPwdFx.Text = Sifrator.DecryptData(Mid(cTextLine, InStr(cTextLine, "=") + 1))
                End While
            End Using
            ' Selects ini storage so the next save writes back to the file. In the registry
            ' branch, the radio buttons keep their current state.
            rbtSaveIniFile.Checked = True
        Else
            txtServerFx.Text = Registr.CtiSpolReg(Connector.KEY_FX_SERVER, "", Connector.SUB_KEY)
            txtDatabaseFx.Text = Registr.CtiSpolReg(Connector.KEY_FX_DB, "", Connector.SUB_KEY)
            txtLoginFx.Text = Registr.CtiSpolReg(Connector.KEY_FX_LOGIN, "", Connector.SUB_KEY)
            txtPwdFx.Text = Sifrator.DecryptData(Registr.CtiSpolReg(Connector.KEY_FX_PWD, "", Connector.SUB_KEY))
        End If
    End Sub

    Private Sub LoadSettingsHeg()
        Dim ConSettingsHeg As New HegConnection()
        ' The Green settings are looked up through the Fenix connection string, so a valid Fenix
        ' connection must exist first.
        ConSettingsHeg.LoadSavedSettings(Starter.GetFxConStr)
        txtAppServer.Text = ConSettingsHeg.AppServer
        txtLoginHeg.Text = ConSettingsHeg.Login
        txtPasswordHeg.Text = ConSettingsHeg.Password
        txtDbProfil.Text = ConSettingsHeg.DbProfil
        chkPouzivatGreen.Checked = ConSettingsHeg.UseGreen
        ConSettingsHeg = Nothing
    End Sub

    ''' <summary>
    ''' Writes the Fenix values to the store chosen by the radio buttons, then always stores the
    ''' use-Green flag.
    ''' </summary>
    Private Sub SaveSettingsFx()
        If rbtSaveRegistr.Checked Then
            'ulozeni do registru
            Registr.PisSpolReg(Connector.KEY_FX_SERVER, txtServerFx.Text, RegistryValueKind.String, Connector.SUB_KEY)
            Registr.PisSpolReg(Connector.KEY_FX_DB, txtDatabaseFx.Text, RegistryValueKind.String, Connector.SUB_KEY)
            Registr.PisSpolReg(Connector.KEY_FX_LOGIN, txtLoginFx.Text, RegistryValueKind.String, Connector.SUB_KEY)
            Registr.PisSpolReg(Connector.KEY_FX_PWD, Sifrator.EncryptData(txtPwdFx.Text), RegistryValueKind.String, Connector.SUB_KEY)
        Else
            'ulozeni do Ini souboru
            Dim cPath As String = Syvafen.Fenix.SpolecneKlient.SpojeniDb.IniFileName
            Try
                If File.Exists(cPath) Then
                    ' An existing file is deleted before it is rewritten with the four keys that
                    ' LoadSettingsFx parses.
                    File.Delete(cPath)
                End If
                Using sw = New StreamWriter(cPath)
                    sw.WriteLine("Server=" & txtServerFx.Text)
                    sw.WriteLine("Database=" & txtDatabaseFx.Text)
                    sw.WriteLine("Login=" & txtLoginFx.Text)
                    ' The password is encrypted here and decrypted again in LoadSettingsFx.
                    sw.WriteLine("PWD=" & Sifrator.EncryptData(txtPwdFx.Text))
                End Using
            Catch ex As Exception
                ' Rethrows with the file path in the message and keeps the original exception as
                ' the inner exception.
                Throw New Exception("Při zápisu do konfiguračního souboru <" & cPath & ">" & vbCrLf &
                                        "nastala chyba: " & ex.Message, ex)
            End Try
        End If
        ' The flag is written as "1" or "0" through the Fenix connection string, whichever store
        ' was used above.
        SauUzivNastaveni.SetGlobal(Starter.GetFxConStr, Syvafen.Fenix.GreenConnector.Connector.KEY_USE_HEG,
                                             IIf(chkPouzivatGreen.Checked, "1", "0").ToString)
    End Sub

    Private Sub SaveSettingsHeg()
        ' Creates a new HegConnection from the current field values, including UseGreen, and saves
        ' it.
        With (New HegConnection())
            .AppServer = txtAppServer.Text
            .Login = txtLoginHeg.Text
            .Password = txtPasswordHeg.Text
            .DbProfil = txtDbProfil.Text
            .UseGreen = chkPouzivatGreen.Checked
            .SaveSettings(Starter.GetFxConStr)
        End With
    End Sub

#End Region

#Region "Form events"

    Private Sub frmFxSettings_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        ' Focus moves to Cancel each time the form is activated.
        Me.btnStorno.Focus()
    End Sub

    Private Sub frmFxSettings_Load(sender As Object, e As EventArgs) Handles Me.Load
        LoadSettingsFx()
        Me.cboProvider.SelectedIndex = 0
        ' The Green fields stay empty unless the Fenix settings pass the check.
        If Starter.OveritUlozeneParametryPripojeniFx Then LoadSettingsHeg()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub btnSelectProfilFx_Click(sender As Object, e As EventArgs) Handles btnSelectProfilFx.Click
        Dim frmLogon = New frmLogonProfiles
        ' The dialog result is not used and the fields are not reloaded afterwards.
        frmLogon.ShowDialog()
    End Sub

    Private Sub btnTestSpojeniFx_Click(sender As Object, e As EventArgs) Handles btnTestSpojeniFx.Click
        ' The values are saved before the check, so they stay stored even when the test fails.
        SaveSettingsFx()
        If Starter.OveritUlozeneParametryPripojeniFx Then
            MsgBox("Připojení k Helios Fenix je nastaveno správně", vbInformation, "OK")
            LoadSettingsHeg()
            ' Editing the Green fields becomes possible only after a successful Fenix test.
            chkUpravitHeG.Enabled = True
        Else
            MsgBox("Připojení k Helios Fenix NENÍ nastaveno správně", vbCritical, "Pozor")
        End If
    End Sub

    ''' <summary>
    ''' Tests the Green settings. The typed Green values, without the use flag, are saved before
    ''' verification, so they stay stored even if verification fails.
    ''' </summary>
    Private Sub btnTestSpojeniHeg_Click(sender As Object, e As EventArgs) Handles btnTestSpojeniHeg.Click
        Dim ConSettingsHeg As HegConnection
        Dim ConErrMsg As String
        Me.Cursor = Cursors.WaitCursor
        SaveSettingsFx()
        ConSettingsHeg = New HegConnection()
        If Starter.OveritUlozeneParametryPripojeniFx Then
            With ConSettingsHeg
                ConErrMsg = ""
                .AppServer = txtAppServer.Text
                .Login = txtLoginHeg.Text
                .Password = txtPasswordHeg.Text
                .DbProfil = txtDbProfil.Text
                .SaveSettings(Starter.GetFxConStr)
                ' ConErrMsg starts empty and its content is shown in the failure message.
                If .VerifyHeGConnect(ConErrMsg) Then
                    Me.Cursor = Cursors.Default
                    MsgBox("Připojení k Helios Fenix i k Helios Green je nastaveno správně", vbInformation, "OK")
                Else
                    Me.Cursor = Cursors.Default
                    MsgBox("Připojení k Helios Green NENÍ nastaveno správně" & vbCrLf &
                           ConErrMsg & vbCrLf &
                           "(připojení k Fenix je v pořádku)", vbCritical, "Pozor")
                End If
            End With
        Else
            Me.Cursor = Cursors.Default
            MsgBox("Připojení k Helios Fenix NENÍ nastaveno správně - nelze tedy ověřit připojení k Helios Green", vbCritical, "Pozor")
        End If
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Runs Apply, then sets OK, which closes the form when it is shown as a dialog.
        btnPouzit_Click(sender, e)
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnPouzit_Click(sender As Object, e As EventArgs) Handles btnPouzit.Click
        Me.Cursor = Cursors.WaitCursor
        SaveSettingsFx()
        If Starter.OveritUlozeneParametryPripojeniFx Then
            ' When editing is not enabled, the fields are refreshed from storage first, so the
            ' save writes the stored values back rather than whatever the boxes held.
            If Not chkUpravitHeG.Checked Then LoadSettingsHeg()
            SaveSettingsHeg()
        End If
        Me.Cursor = Cursors.Default
        ' Setting None keeps the form open after Apply.
        Me.DialogResult = DialogResult.None
    End Sub

    Private Sub btnStorno_Click(sender As Object, e As EventArgs) Handles btnStorno.Click
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub chkUpravitHeG_CheckedChanged(sender As Object, e As EventArgs) Handles chkUpravitHeG.CheckedChanged
        ' The Green fields can be edited only while this box is checked.
        txtAppServer.Enabled = chkUpravitHeG.Checked
        txtLoginHeg.Enabled = chkUpravitHeG.Checked
        txtPasswordHeg.Enabled = chkUpravitHeG.Checked
        txtDbProfil.Enabled = chkUpravitHeG.Checked
    End Sub

    Private Sub chkPouzivatGreen_CheckedChanged(sender As Object, e As EventArgs) Handles chkPouzivatGreen.CheckedChanged
        ' The whole Green group follows the use-Green flag.
        grbHelios.Enabled = chkPouzivatGreen.Checked
    End Sub

#End Region

End Class
