' Shows the global IRE settings in a dialog and saves them back to the database. On Load,
' NacistNastaveni copies values from Business.Nastaveni.Globalni into the controls. OK and Apply
' call UlozitNastaveni, which writes each control's value as text under its own key through
' UlozGlobalni. UlozGlobalni adds an "IRE_" prefix and updates or inserts a row in uc_param_ico.
' After all keys are written, the cache is reset so Globalni reflects the stored values.
Imports Syvafen.Fenix.SpolecneKlient
Imports System.Data.OleDb
Imports Syvafen.Fenix.IRE.Business

Public Class FrmNastaveni

    Private Sub NacistNastaveni()
        Me.Cursor = Cursors.WaitCursor

        txtUrlWs.Text = Business.Nastaveni.Globalni.WsIsirUrl
        ' NumericUpDown.Value throws ArgumentOutOfRangeException if the stored number lies outside
        ' the control's Minimum–Maximum range, and that applies to each of these assignments.
        nudSendTimeout.Value = CInt(Business.Nastaveni.Globalni.WsIsirSendTimeout)
        nudWsSleep.Value = Business.Nastaveni.Globalni.WsIsirSleep
        nudWsBatchPause.Value = Business.Nastaveni.Globalni.WsBatchPause
        nudWsBatchSize.Value = Business.Nastaveni.Globalni.WsBatchSize
        nudBatchExclude.Value = Business.Nastaveni.Globalni.WsBatchExclude

        chkPouzitProxy.Checked = Business.Nastaveni.Globalni.Proxy.UseProxy
        txtProxyAdresa.Text = Business.Nastaveni.Globalni.Proxy.Adresa
        txtProxyLogin.Text = Business.Nastaveni.Globalni.Proxy.Login
        ' When saving, this text is encrypted with Sifrator.EncryptData before it is stored.
        txtProxyPwd.Text = Business.Nastaveni.Globalni.Proxy.Password
        chkProxyNTLM.Checked = Business.Nastaveni.Globalni.Proxy.NtlmOvereni

        chkNeposilatPrazdnyEmail.Checked = Business.Nastaveni.Globalni.EmailNeposilatPrazdny
        ' Any separator other than Tabulator selects the semicolon option.
        If Business.Nastaveni.Globalni.EmailDataSeparator = Business.Nastaveni.EEmailDataSeparator.Tabulator Then
            rbEmailSepTab.Checked = True
        Else
            rbEmailSepSemicolon.Checked = True
        End If

        ' Setting Checked here raises chkPouzitProxy_CheckedChanged only if the value differs from
        ' the current one.
        chkNeukladatSauLog.Checked = Business.Nastaveni.Globalni.LogFenixNeukladat

        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Each key is written on its own connection with no shared transaction, so an exception
    ''' partway through leaves the earlier keys already stored.
    ''' </summary>
    Private Sub UlozitNastaveni()
        Me.Cursor = Cursors.WaitCursor

        UlozGlobalni("UrlWsIsir", txtUrlWs.Text)

        UlozGlobalni("SendTimeout", nudSendTimeout.Value.ToString)
        UlozGlobalni("WsSleep", nudWsSleep.Value.ToString)

        UlozGlobalni("WsBatchPause", nudWsBatchPause.Value.ToString)
        UlozGlobalni("WsBatchSize", nudWsBatchSize.Value.ToString)
        UlozGlobalni("WsBatchExclude", nudBatchExclude.Value.ToString)

        ' IIf returns Object, so ToString turns the chosen "1" or "0" into the stored string.
        UlozGlobalni("PouzitProxy", IIf(chkPouzitProxy.Checked, "1", "0").ToString)
        UlozGlobalni("ProxyAdresa", txtProxyAdresa.Text)
        UlozGlobalni("ProxyLogin", txtProxyLogin.Text)
        UlozGlobalni("ProxyPwd", Business.Sifrator.EncryptData(txtProxyPwd.Text))
        UlozGlobalni("ProxyNTLM", IIf(chkProxyNTLM.Checked, "1", "0").ToString)

        Dim Sep As Business.Nastaveni.EEmailDataSeparator = Business.Nastaveni.EEmailDataSeparator.Tabulator
        If rbEmailSepSemicolon.Checked Then Sep = Business.Nastaveni.EEmailDataSeparator.semicolon
        ' The separator is stored as the integer value of the enum.
        UlozGlobalni("EmailDataSeparator", CInt(Sep).ToString)
        ' The integers 1 and 0 become "1" and "0" after ToString, which matches the form used for
        ' the other flags.
        UlozGlobalni("EmailNeposilatPrazdny", IIf(chkNeposilatPrazdnyEmail.Checked, 1, 0).ToString)

        UlozGlobalni("LogFenixNeukladat", IIf(chkNeukladatSauLog.Checked, "1", "0").ToString)

        ' The cache is reset only after every key has been written, so later reads from Globalni
        ' load the new values.
        Business.Nastaveni.Globalni.ResetCache()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Performs an upsert: it counts the rows with the prefixed key, then either updates them or
    ''' inserts a new row. For example, Klic "WsSleep" becomes "IRE_WsSleep".
    ''' </summary>
    Private Sub UlozGlobalni(ByVal Klic As String, ByVal Hodnota As String)
        Klic = "IRE_" & Klic
        Dim SqlText As String = "SELECT count(*) FROM uc_param_ico WHERE nazev_par=?"

        Using cn As New OleDbConnection(ConnectionKeeper.ConnString)
            cn.Open()
            Using cmd As New OleDbCommand(SqlText, cn)
                cmd.Parameters.Add(New OleDbParameter("nazev_par", OleDbType.VarChar)).Value = Klic
                ' Any count above zero takes the update path, and the UPDATE then changes every
                ' row with that key.
                Dim FlagUpdate As Boolean = CInt(cmd.ExecuteScalar) > 0
                ' The same command is reused for the write. OleDb binds "?" placeholders by
                ' position, so parameters must be cleared and then added in SQL order.
                cmd.Parameters.Clear()

                If FlagUpdate Then
                    cmd.CommandText = "UPDATE uc_param_ico SET hodnota_par=? WHERE nazev_par=?"
                    ' A trailing space is appended to every stored value, so "25" is stored as "25
                    ' ".
                    cmd.Parameters.Add(New OleDbParameter("hodnota_par", OleDbType.VarChar)).Value = Hodnota & " "
                    cmd.Parameters.Add(New OleDbParameter("nazev_par", OleDbType.VarChar)).Value = Klic
                Else
                    ' The new id comes from SpojeniDb.GetNextID on the same open connection, with
                    ' Nothing passed as its last argument.
                    Dim IdPar As Integer = CInt(SpojeniDb.GetNextID("uc_param_ico", "id_par", cn, Nothing))

                    cmd.CommandText = "INSERT INTO uc_param_ico (id_par,ico,rok_od,rok_do,nazev_par,hodnota_par)"
                    cmd.CommandText &= " VALUES(?, ?, ? , ?, ?, ?)"

                    cmd.Parameters.Add(New OleDbParameter("id_par", OleDbType.[Integer])).Value = IdPar
                    cmd.Parameters.Add(New OleDbParameter("ico", OleDbType.Decimal)).Value = 0
                    ' The year and "9999" are passed as text, and the provider converts them to
                    ' SmallInt. The row therefore covers the current year onward.
                    cmd.Parameters.Add(New OleDbParameter("rok_od", OleDbType.SmallInt)).Value = Now.Year.ToString
                    cmd.Parameters.Add(New OleDbParameter("rok_do", OleDbType.SmallInt)).Value = "9999"
                    cmd.Parameters.Add(New OleDbParameter("nazev_par", OleDbType.VarChar)).Value = Klic
                    cmd.Parameters.Add(New OleDbParameter("hodnota_par", OleDbType.VarChar)).Value = Hodnota & " "
                End If

                cmd.ExecuteNonQuery()
            End Using
            cn.Close()
        End Using
    End Sub


#Region "Udalosti"
    Private Sub btnStorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStorno.Click
        ' Setting DialogResult closes a modally shown form without saving anything.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub
    Private Sub btnPouzit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPouzit.Click
        ' Saves the settings and keeps the dialog open.
        UlozitNastaveni()
    End Sub
    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click
        ' The dialog closes only after saving finishes; if saving throws, it stays open.
        UlozitNastaveni()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub
    Private Sub frmNastaveni_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Helper.ZobrazTema(Me, "frmNastaveni.htm")
    End Sub

    Private Sub frmNastaveni_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        NacistNastaveni()
    End Sub
    Private Sub lblUrlWsIsir_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles lblUrlWsIsir.DoubleClick
        If MsgBox("Obnovit výchozí nastavení?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo, "Pozor") = MsgBoxResult.Yes Then
            ' This only resets the text box. Nothing is stored until OK or Apply is pressed.
            txtUrlWs.Text = "https://isir.justice.cz:8443/isir_cuzk_ws/IsirWsCuzkService"
        End If
    End Sub
    Private Sub txt_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles nudSendTimeout.KeyPress, nudWsSleep.KeyPress, _
                                txtUrlWs.KeyPress, txtProxyPwd.KeyPress, txtProxyLogin.KeyPress, txtProxyAdresa.KeyPress, nudWsBatchSize.KeyPress, nudWsBatchPause.KeyPress
        Select Case e.KeyChar
            Case ChrW(Keys.Return)
                ' Turns Enter into Tab, so focus moves to the next control instead of triggering a
                ' default button.
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub btnKonfigMailSender_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnKonfigMailSender.Click
        Dim sndr As New MailSender
        sndr.ConfigureMail()
    End Sub

    Private Sub btnSetDefProdlevy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSetDefProdlevy.Click
        If MsgBox("Opravdu chcete nastavit výchozí hodnoty pro parametry hromadného ověřování?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Pozor") = MsgBoxResult.Yes Then
            ' These defaults appear only in the controls until the user saves.
            nudWsSleep.Value = 25
            nudWsBatchPause.Value = 10
            nudWsBatchSize.Value = 100
            nudBatchExclude.Value = 72
        End If
    End Sub

    Private Sub chkPouzitProxy_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkPouzitProxy.CheckedChanged
        ' The proxy fields are editable only while the proxy is in use, but their values are still
        ' saved whatever their state.
        chkProxyNTLM.Enabled = chkPouzitProxy.Checked
        txtProxyAdresa.Enabled = chkPouzitProxy.Checked
        txtProxyLogin.Enabled = chkPouzitProxy.Checked
        txtProxyPwd.Enabled = chkPouzitProxy.Checked
    End Sub
#End Region

End Class
