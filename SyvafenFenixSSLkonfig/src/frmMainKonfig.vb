' Edits the program's configuration: the database login and which filing-service binding (Ezop,
' eObec, Ginis or Athena) is used, with that binding's settings. InitForm fills the form on load
' and UlozNastaveni saves it. Both go through DejParametrSsl and ZapisParametrSsl, which pick the
' registry or the database by the ConfigLocation registry value. The shared field _constr is
' rebuilt from the text boxes by OveritSpojeniDB. The SSL helpers, the structure check and the
' user dialogs all use that field, so it must be set before any of them runs.
Imports System.Data.OleDb
Imports Syvafen.Fenix.SSL.eObec
Imports Syvafen.Fenix.SSL.Ezop
Imports Syvafen.Fenix.SpolecneKlient
Imports Registr = Syvafen.Fenix.SSL.eObec.Registr

Public Class frmMainKonfig
    ''' <summary>
    ''' Empty until OveritSpojeniDB first runs. After that it holds the last string built from the
    ''' text boxes, whether or not opening the connection worked.
    ''' </summary>
    Private _constr As String = ""

    Private Const AGENT_EZOP As Integer = 5
    ''' <summary>
    ''' Converts the stored database and Ezop passwords. Values are passed through EncryptData
    ''' before they are written and through DecryptData after they are read.
    ''' </summary>
    Private Sif As New Sifrator("PoZe_")

    ''' <summary>
    ''' Returns False only when Open throws, after showing the error. _constr is reassigned before
    ''' the attempt, so callers get the new string even on failure.
    ''' </summary>
    Private Function OveritSpojeniDB() As Boolean
        OveritSpojeniDB = True
        _constr = "Provider=SQLOLEDB;Data Source=" & txtDbServer.Text & ";Initial Catalog=" & txtDbDatabase.Text & ";User Id=" & txtDbLogin.Text & ";Password=" & txtDbPwd.Text & ";"

        Dim cnFen As New OleDbConnection
        cnFen.ConnectionString = _constr
        Try
            cnFen.Open()

        Catch ex As Exception
            MsgBox("Chyba otevírání připojení k databázi:" & vbCrLf & ex.Message, MsgBoxStyle.Critical, "Chyba otevření spojení")
            OveritSpojeniDB = False
        End Try


    End Function

    Private Sub InitForm()
        ' Only the stored value "1" selects database storage. A missing value reads as "0", which
        ' means registry storage.
        If Registr.CtiReg("ConfigLocation", "0") = "1" Then
            Me.rbtKonfigDatabaze.Checked = True
        Else
            Me.rbtKonfigDatabaze.Checked = False
        End If


        '''' Database
        txtDbServer.Text = Registr.CtiReg("DbServer", ".")
        txtDbDatabase.Text = Registr.CtiReg("DbDatabase", "Fenix")
        txtDbLogin.Text = Registr.CtiReg("DbLogin", "fenix")

        ' An empty stored password is passed to DecryptData as it is.
        txtDbPwd.Text = Sif.DecryptData(Registr.CtiReg("DbPwd", ""))

        'OLEDB konekce 
        If Not String.IsNullOrWhiteSpace(txtDbServer.Text) Then
            ' This must run before the SSL section below. When ConfigLocation is "1",
            ' DejParametrSsl reads through _constr, and with a blank server _constr stays empty.
            If OveritSpojeniDB() Then
                Syvafen.Fenix.SSL.Wrapper.DbChecker.OveritUpravitStruktury(_constr)
            End If
        End If

        '''' Spisová služba Ezop
        If DejParametrSsl("TypSsl", "Ezop") = "Ezop" Then
            rbtTypSslEzop.Checked = True
            tbcSsl.SelectedTab = tpgEzop

            txtWsUrlEzop.Text = DejParametrSsl("EzopUrl", "")
            txtWsLoginEzop.Text = DejParametrSsl("EzopLogin", "")
            txtWsPwdEzop.Text = Sif.DecryptData(DejParametrSsl("EzopPwd", ""))
            txtWsAgendaEzop.Text = DejParametrSsl("EzopAgenda", "")
            txtWsUtvarEzop.Text = DejParametrSsl("EzopUtvar", "")

            'Spisová služba eObec
        ElseIf DejParametrSsl("TypSsl", "eObec") = "eObec" Then
            rbtTypSslEobec.Checked = True
            tbcSsl.SelectedTab = tpgEObec

            txtWsUrlEobec.Text = DejParametrSsl("eObecUrl", "")
            txtKodExtAplEobec.Text = DejParametrSsl("eObecKodApl", "")
            ' The Tag keeps the certificate serial number, which is the value saved. Only the
            ' Subject is shown, and it is left blank when no certificate with that serial is
            ' found.
            txtCertEobec.Tag = DejParametrSsl("eObecCert", "")
            Dim cert As Security.Cryptography.X509Certificates.X509Certificate2 = SslConnector.GetCertBySerialNumber(txtCertEobec.Tag)
            If cert IsNot Nothing Then
                txtCertEobec.Text = cert.Subject
            Else
                txtCertEobec.Text = ""
            End If

            'Spisová služba Ginis
        ElseIf DejParametrSsl("TypSsl", "Ginis") = "Ginis" Then
            rbtTypSslGinis.Checked = True
            tbcSsl.SelectedTab = tpgGinis

            txtWsUrlGinisSSL.Text = DejParametrSsl("GinisUrlSSL", "")
            txtWsUrlGinisGIN.Text = DejParametrSsl("GinisUrlGIN", "")
        ElseIf DejParametrSsl("TypSsl", "Athena") = "Athena" Then
            rbtTypSslAthena.Checked = True
            tbcSsl.SelectedTab = tpgAthena

            txtWsUrlAthena.Text = DejParametrSsl("AthenaUrl", "http://localhost/Athena/SOAPNT/AthenaSimpleConnector.asmx")
        End If

    End Sub

    Private Sub UlozNastaveni()
        ' This is written first so that the ZapisParametrSsl calls below already send values to
        ' the location the user just chose.
        Registr.PisReg("ConfigLocation", IIf(rbtKonfigRegistr.Checked, "0", "1"))

        '''' Database
        Registr.PisReg("DbServer", txtDbServer.Text)
        Registr.PisReg("DbDatabase", txtDbDatabase.Text)
        Registr.PisReg("DbLogin", txtDbLogin.Text)

        Registr.PisReg("DbPwd", Sif.EncryptData(txtDbPwd.Text))
        'OLEDB konekce
        If OveritSpojeniDB() Then
            Syvafen.Fenix.SSL.Wrapper.DbChecker.OveritUpravitStruktury(_constr)
        End If

        '''' Spisová služba Ezop
        If rbtTypSslEzop.Checked Then
            ZapisParametrSsl("TypSsl", "Ezop")
            ZapisParametrSsl("EzopUrl", txtWsUrlEzop.Text)
            ZapisParametrSsl("EzopLogin", txtWsLoginEzop.Text)
            ZapisParametrSsl("EzopPwd", Sif.EncryptData(txtWsPwdEzop.Text))
            ZapisParametrSsl("EzopAgenda", txtWsAgendaEzop.Text)
            ZapisParametrSsl("EzopUtvar", txtWsUtvarEzop.Text)

            'Spisová služba eObec
        ElseIf rbtTypSslEobec.Checked Then
            ZapisParametrSsl("TypSsl", "eObec")
            ZapisParametrSsl("eObecUrl", txtWsUrlEobec.Text)
            ZapisParametrSsl("eObecKodApl", txtKodExtAplEobec.Text)
            ' Tag is Nothing when the eObec settings were never loaded and no certificate was
            ' picked, so an empty string is stored.
            ZapisParametrSsl("eObecCert", If(txtCertEobec.Tag, ""))

            'Spisová služba Ginis
        ElseIf rbtTypSslGinis.Checked Then
            ZapisParametrSsl("TypSsl", "Ginis")
            ZapisParametrSsl("GinisUrlSSL", txtWsUrlGinisSSL.Text)
            ZapisParametrSsl("GinisUrlGIN", txtWsUrlGinisGIN.Text)
        ElseIf rbtTypSslAthena.Checked Then
            ZapisParametrSsl("TypSsl", "Athena")
            ZapisParametrSsl("AthenaUrl", txtWsUrlAthena.Text)
        End If
    End Sub

    ''' <summary>
    ''' The location is read from the registry on every call, so the source switches as soon as
    ''' UlozNastaveni writes ConfigLocation. The default "" routes to the registry.
    ''' </summary>
    Private Function DejParametrSsl(klic As String, Optional DefValue As String = "") As String
        Dim Hodnota As String = ""
        If Registr.CtiReg("ConfigLocation", "") = "1" Then
            Hodnota = SauUzivNastaveni.GetGlobal(_constr, klic, DefValue)
        Else
            Hodnota = Registr.CtiReg(klic, DefValue)
        End If
        Return Hodnota
    End Function

    Private Sub ZapisParametrSsl(Klic As String, Hodnota As String)
        If Registr.CtiReg("ConfigLocation", "") = "1" Then
            SauUzivNastaveni.SetGlobal(_constr, Klic, Hodnota)
        Else
            Registr.PisReg(Klic, Hodnota)
        End If
    End Sub


    Private Sub frmMainKonfig_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitForm()
    End Sub

    ''' <summary>
    ''' Saves and then closes with OK. btnPouzit saves without closing.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        UlozNastaveni()
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnZavrit_Click(sender As Object, e As EventArgs) Handles btnZavrit.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub btnPouzit_Click(sender As Object, e As EventArgs) Handles btnPouzit.Click
        UlozNastaveni()
    End Sub

    ''' <summary>
    ''' Overwrites the Ezop fields with fixed test values and then runs the full save. That save
    ''' also writes the database settings, and the binding stored is whichever radio button is
    ''' checked, not necessarily Ezop.
    ''' </summary>
    Private Sub btnSetDefault_Click(sender As Object, e As EventArgs) Handles btnSetDefaultEzop.Click
        If MsgBox("Opravdu chcete nastavit výchozí testovací hodnoty pro vazbu?" & vbCrLf & _
                  "(Přepíše původní hodnoty, pokud byly zadány)", MsgBoxStyle.YesNo + MsgBoxStyle.Question, "Pozor") = MsgBoxResult.Yes Then
            txtWsUrlEzop.Text = "http://www.softhouse.cz/ezopconnector/ezopconnector.asmx"
            txtWsLoginEzop.Text = "financni1"
            txtWsPwdEzop.Text = "<password>"
            txtWsAgendaEzop.Text = "Fenix1"
            txtWsUtvarEzop.Text = "FIN"

            UlozNastaveni()
        End If

    End Sub

    ' Otestovat spojení s web service Spisové služby - Ezop
    Private Sub btnTestWs_Click(sender As Object, e As EventArgs) Handles btnTestWsEzop.Click
        Dim lEzop As New Syvafen.Fenix.SSL.Ezop.Ezop
        Dim ws As wsEzop.EzopConnector = New wsEzop.EzopConnector
        Dim lSession As Session = Nothing
        Dim lResult As New Result()

        ' A non-zero Result.ID means the logon failed, and Popis holds the description shown
        ' below.
        lResult = lEzop.LogonAuto(lSession)
        If lResult.ID = 0 Then
            MsgBox("Spojení je oK", vbInformation, "OK")

            Dim zds() As ZpusobDoruceni = Nothing
            Try
                ' An exception here, including zds left Nothing, is shown as a failed logon is, and
                ' the Logout below still runs.
                lResult = lEzop.SezZpusobDoruceni(lSession, zds)
                MsgBox(zds.Length)
            Catch ex As Exception
                MsgBox("Nastala chyba: " & ex.Message, vbExclamation, "Chyba spojení")
            End Try
        Else
            MsgBox("Nastala chyba: " & lResult.ID & ", " & lResult.Popis, vbExclamation, "Chyba spojení")
        End If

        ' Runs in both branches, after either a successful or a failed logon.
        lEzop.Logout(lSession)
    End Sub

    'Výběr certifikání pro odesílání zpráv ze SSL eObec
    Private Sub btnVyberCertifikatEobec_Click(sender As Object, e As EventArgs) Handles btnVyberCertifikatEobec.Click
        Dim cert As Security.Cryptography.X509Certificates.X509Certificate2 = Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát:")

        ' A cancelled choice returns Nothing and keeps the previous certificate. Here the Issuer
        ' is shown as well, unlike when the form loads.
        If cert IsNot Nothing Then
            txtCertEobec.Text = cert.Subject & "; " & cert.Issuer
            txtCertEobec.Tag = cert.SerialNumber
        End If
    End Sub

    Private Sub btnTestWsEobec_Click(sender As Object, e As EventArgs) Handles btnTestWsEobec.Click
        Dim sc As New SslConnector
        ' Built locally from the text boxes instead of _constr, so this test uses the values as
        ' typed, saved or not.
        Dim constr As String = "Provider=SQLOLEDB;Data Source=" & txtDbServer.Text & ";Initial Catalog=" & txtDbDatabase.Text & ";User Id=" & txtDbLogin.Text & ";Password=" & txtDbPwd.Text & ";"

        sc.InitializeOledb(constr, "SslKonfig", "fenix")

        Dim chyba As String = ""
        ' The cursor is reset in both branches before the message box appears.
        Cursor = Cursors.WaitCursor
        If sc.TestovatSpojeni(chyba) Then
            Cursor = Cursors.Default
            MsgBox("Spojení na eObec OK", vbInformation, "Ok")
        Else
            Cursor = Cursors.Default
            MsgBox(chyba, MsgBoxStyle.Critical, "Pozor")

        End If
    End Sub

    ''' <summary>
    ''' Fires for the button being cleared as well as the one being checked. Only the checked button
    ''' selects its tab, so the second event makes no further change.
    ''' </summary>
    Private Sub rbtTypSsl_CheckedChanged(sender As Object, e As EventArgs) Handles rbtTypSslEzop.CheckedChanged, rbtTypSslEobec.CheckedChanged, rbtTypSslGinis.CheckedChanged, rbtTypSslAthena.CheckedChanged
        If rbtTypSslEzop.Checked Then
            tbcSsl.SelectedTab = tpgEzop
        End If

        If rbtTypSslEobec.Checked Then
            tbcSsl.SelectedTab = tpgEObec
        End If

        If rbtTypSslGinis.Checked Then
            tbcSsl.SelectedTab = tpgGinis
        End If
        If rbtTypSslAthena.Checked Then
            tbcSsl.SelectedTab = tpgAthena
        End If
    End Sub

    Private Sub btnUzivatele_Click(sender As Object, e As EventArgs) Handles btnUzivatele.Click
        ' Passes the current _constr. It is empty if no server was set at load and no save or test
        ' has run since.
        Dim frm As New frmUzivateleSsl(_constr, SslConnector.ETypSSL.eObec)
        frm.ShowDialog()
    End Sub

    Private Sub btnUzivateleGinis_Click(sender As Object, e As EventArgs) Handles btnUzivateleGinis.Click
        Dim frm As New frmUzivateleSsl(_constr, SslConnector.ETypSSL.Ginis)
        frm.ShowDialog()
    End Sub

    Private Sub btnUzivateleAthena_Click(sender As Object, e As EventArgs) Handles btnUzivateleAthena.Click
        Dim frm As New frmUzivateleSsl(_constr, SslConnector.ETypSSL.Athena)
        frm.ShowDialog()
    End Sub

    Private Sub btnGinWsInfo_Click(sender As Object, e As EventArgs) Handles btnGinWsInfo.Click
        Dim FSC As New Syvafen.Fenix.SSL.Wrapper.SslConnector
        Dim ret As String

        ' Uses _constr from the last OveritSpojeniDB, not the text boxes as typed.
        FSC.Konstruktor("fenix", _constr, "")
        ret = FSC.TestWS()
        MsgBox(ret)
    End Sub

    Private Sub btnTestSQL_Click(sender As Object, e As EventArgs) Handles btnTestSQL.Click

        ' On failure, OveritSpojeniDB has already shown the error, so only success needs a message
        ' here. Either way _constr is refreshed.
        If OveritSpojeniDB() Then
            MsgBox("Test připojení proběhl úspěšně")
        End If
    End Sub

    Private Sub btnAthenaAppInfo_Click(sender As Object, e As EventArgs) Handles btnAthenaAppInfo.Click
        Dim FSC As New Syvafen.Fenix.SSL.Wrapper.SslConnector
        Dim ret As String
        ' Shows the connection string about to be used, then runs the same web-service test as
        ' btnGinWsInfo but under a different user name.
        MsgBox(_constr)
        FSC.Konstruktor("testuser", _constr, "")
        ret = FSC.TestWS()
        MsgBox(ret)
    End Sub
End Class
