' Settings dialog for PDF conversion that keeps its state in the registry and chooses between two
' engines, PDFCreator and Print2PDF. NactiNastaveni fills the controls and UlozNastaveni writes
' them back, and each works on only the key set of the selected engine. CtiRegFx/PisRegFx hold the
' shared choices (engine, signature type), while the engine-specific values go through the Creator
' or 602SDK helpers. The CheckedChanged handlers keep the enabled and visible states consistent,
' and switching engine saves UseCreator at once and reloads the form.
Imports Microsoft.Win32
Imports Syvafen.Fenix.PDFmaker.Registr

Public Class frmKonfigurace

    ''' <summary>
    ''' Fills the form from the registry; the UseCreator value decides which engine's keys are read
    ''' and which controls are shown. Any failure stops loading at that point and shows a message,
    ''' so the controls set after the failing read keep their previous values.
    ''' </summary>
    Private Sub NactiNastaveni()
        Try
            rbtPdfCreator.Checked = (CtiRegFx("UseCreator", "1") = "1")

            ' "1" selects Print2PDF signing, "2" selects SecureBB, and any other value selects no
            ' signature; UlozNastaveni writes "0" for that last case.
            Select Case CtiRegFx("TypPodpisu", "1")
                Case "1" : rbtPodpisPrint2PDF.Checked = True
                Case "2" : rbtPodpisSecureBB.Checked = True
                Case Else : rbtPodpisNe.Checked = True
            End Select

            If rbtPdfCreator.Checked Then
                txtPDFprinter.Text = CtiRegCreator("PDFprinter", "PDFCreator")
                lblSaveDialog.Visible = False
                cboSaveDialog.Visible = False
                lblTimeout.Visible = True
                nudTimeout.Visible = True
                ' The close-print-monitor checkbox is hidden in both branches, but its value is
                ' still loaded and saved for PDFCreator.
                chkClosePrintMon.Visible = False
                pnlOutputFolder.Visible = True

                ' Stored format codes map to combo positions as "0"→0, "9"→1, "10"→2, so a stored
                ' "9" selects index 1. An unknown code such as "5" falls to index 0 and is saved
                ' back as "0".
                Select Case CtiRegCreator("OutputFormat", "0")
                    Case "10"
                        cboOutputFormatCreator.SelectedIndex = 2
                    Case "9"
                        cboOutputFormatCreator.SelectedIndex = 1
                    Case Else
                        cboOutputFormatCreator.SelectedIndex = 0
                End Select

                txtSavePath.Text = CtiRegCreator("SavePath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                ' Each flag read treats any value other than "0" as checked.
                chkPageCompress.Checked = IIf(CtiRegCreator("TextCompression", "0") = "0", False, True)
                chkOpenAcrobat.Checked = IIf(CtiRegCreator("OpenAcrobat", "0") = "0", False, True)
                nudTimeout.Value = CtiRegCreator("Timeout", "12")
                chkClosePrintMon.Checked = IIf(CtiRegCreator("ClosePrintMon", "0") = "0", False, True)
                ' The meaning is inverted: "0" means output goes next to the source and the
                ' default "1" means the chosen folder.
                rbtVystupJakoZdroj.Checked = (CtiRegCreator("UseOutputFolder", "1") = "0")
            Else
                txtProfilWS.Text = CtiReg602SDK("ProfilWS", "profile.ini")
                txtPDFprinter.Text = CtiReg602SDK("PDFprinter", "Print2PDF")
                lblSaveDialog.Visible = True
                cboSaveDialog.Visible = True
                lblTimeout.Visible = False
                nudTimeout.Visible = False
                pnlOutputFolder.Visible = False
                chkClosePrintMon.Visible = False

                ' Val turns the stored text into a combo index, e.g. "2" → 2, and the index is
                ' only set when the combo has items.
                If cboOutputFormat602.Items.Count > 0 Then cboOutputFormat602.SelectedIndex = Val(CtiReg602SDK("OutputFormatPDF", "0"))
                If cboSaveDialog.Items.Count > 0 Then cboSaveDialog.SelectedIndex = Val(CtiReg602SDK("ShowDialog", "0"))
                chkSave.Checked = IIf(CtiReg602SDK("Save", "1") = "0", False, True)
                chkPageCompress.Checked = IIf(CtiReg602SDK("PerPageCompression", "0") = "0", False, True)
                chkOpenAcrobat.Checked = IIf(CtiReg602SDK("OpenAcrobat", "0") = "0", False, True)
                txtSavePath.Text = CtiReg602SDK("SavePath", My.Computer.FileSystem.SpecialDirectories.MyDocuments)
                chkUseDefaultName.Checked = IIf(CtiReg602SDK("UseDefaultName", "0") = "0", False, True)
                chkPDFSecurity.Checked = IIf(CtiReg602SDK("PDF_Security", "1") = "0", False, True)
                chkAllowPrint.Checked = IIf(CtiReg602SDK("SecurePDF_Print", "1") = "0", False, True)
                chkAllowCopy.Checked = IIf(CtiReg602SDK("SecurePDF_Extract", "1") = "0", False, True)

                If cboSecureLevel.Items.Count > 0 Then cboSecureLevel.SelectedIndex = Val(CtiReg602SDK("SecurePDF_Level", "0"))

                chkPDFSignature.Checked = IIf(CtiReg602SDK("PDF_Signature", "0") = "0", False, True)
                txtSignCert.Text = CtiReg602SDK("SignedPDF_Signer_Name", "")
                txtPodpisMisto.Text = CtiReg602SDK("SignedPDF_Info_Location", "")
                cboPodpisDuvod.Text = CtiReg602SDK("SignedPDF_Info_Reason_00", "")
                ' Setting Checked to its current value raises no CheckedChanged, so the dependent
                ' Enabled states are applied directly here.
                cboSecureLevel.Enabled = chkPDFSecurity.Checked
                txtSignCert.Enabled = chkPDFSignature.Checked
                lblSignCert.Enabled = chkPDFSignature.Checked
            End If
        Catch ex As Exception
            MsgBox("Problém při načítání nastavení" & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Pozor")
        End Try
    End Sub

    ''' <summary>
    ''' Saves the shared keys first, then only the key set of the selected engine, so the other
    ''' engine's stored values stay untouched. Creator values are all written as strings and the
    ''' 602SDK flags and indexes as DWord 1/0.
    ''' </summary>
    Private Sub UlozNastaveni()
        ' The signature is switched off before anything is written, so PDF_Signature is saved as 0
        ' whenever no certificate name is given.
        If chkPDFSignature.Checked And txtSignCert.Text = "" Then
            MsgBox("Není zadán název podpisového certifikátu - podpis nebude použit!", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "Upozornění")
            chkPDFSignature.Checked = False
        End If

        PisRegFx("UseCreator", IIf(rbtPdfCreator.Checked, "1", "0"), RegistryValueKind.String)

        If rbtPodpisPrint2PDF.Checked Then
            PisRegFx("TypPodpisu", "1", RegistryValueKind.String)
        ElseIf rbtPodpisSecureBB.Checked Then
            PisRegFx("TypPodpisu", "2", RegistryValueKind.String)
        Else
            PisRegFx("TypPodpisu", "0", RegistryValueKind.String)
        End If

        If rbtPdfCreator.Checked Then
            PisRegCreator("PDFprinter", txtPDFprinter.Text, RegistryValueKind.String)
            ' Reverse of the load mapping: index 2 → "10", 1 → "9", anything else → "0".
            Select Case cboOutputFormatCreator.SelectedIndex
                Case 2
                    PisRegCreator("OutputFormat", "10", RegistryValueKind.String)
                Case 1
                    PisRegCreator("OutputFormat", "9", RegistryValueKind.String)
                Case Else
                    PisRegCreator("OutputFormat", "0", RegistryValueKind.String)
            End Select

            PisRegCreator("TextCompression", IIf(chkPageCompress.Checked, "1", "0"), RegistryValueKind.String)
            PisRegCreator("OpenAcrobat", IIf(chkOpenAcrobat.Checked, "1", "0"), RegistryValueKind.String)
            PisRegCreator("Timeout", nudTimeout.Value.ToString, RegistryValueKind.String)
            PisRegCreator("SavePath", txtSavePath.Text, RegistryValueKind.String)
            PisRegCreator("ClosePrintMon", IIf(chkClosePrintMon.Checked, "1", "0"), RegistryValueKind.String)
            ' Inverted as on load: choosing output next to the source writes "0".
            PisRegCreator("UseOutputFolder", IIf(rbtVystupJakoZdroj.Checked = True, "0", "1"), RegistryValueKind.String)
        Else
            PisReg602SDK("ProfilWS", txtProfilWS.Text, RegistryValueKind.String)
            PisReg602SDK("PDFprinter", txtPDFprinter.Text, RegistryValueKind.String)
            PisReg602SDK("OutputFormatPDF", cboOutputFormat602.SelectedIndex, RegistryValueKind.DWord)
            PisReg602SDK("ShowDialog", cboSaveDialog.SelectedIndex, RegistryValueKind.DWord)
            PisReg602SDK("Save", IIf(chkSave.Checked = True, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("PerPageCompression", IIf(chkPageCompress.Checked, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("OpenAcrobat", IIf(chkOpenAcrobat.Checked, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("SavePath", txtSavePath.Text, RegistryValueKind.String)
            PisReg602SDK("UseDefaultName", IIf(chkUseDefaultName.Checked = True, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("PDF_Security", IIf(chkPDFSecurity.Checked, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("SecurePDF_Level", cboSecureLevel.SelectedIndex, RegistryValueKind.DWord)
            PisReg602SDK("SecurePDF_Print", IIf(chkAllowPrint.Checked, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("SecurePDF_Extract", IIf(chkAllowCopy.Checked, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("PDF_Signature", IIf(chkPDFSignature.Checked, 1, 0), RegistryValueKind.DWord)
            PisReg602SDK("SignedPDF_Signer_Name", txtSignCert.Text, RegistryValueKind.String)
            PisReg602SDK("SignedPDF_Info_Location", txtPodpisMisto.Text, RegistryValueKind.String)
            PisReg602SDK("SignedPDF_Info_Reason_00", cboPodpisDuvod.Text, RegistryValueKind.String)
        End If
    End Sub

    ''' <summary>
    ''' The two tabs are removed after loading, so their controls are never shown, though the
    ''' loaders can still set them.
    ''' </summary>
    Private Sub frmNastaveni_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        NactiNastaveni()
        tbcNastaveniKonverze.TabPages.Remove(tpgUpresneni)
        tbcNastaveniKonverze.TabPages.Remove(tpgMetadata)
        Me.Cursor = Cursors.Default
    End Sub


    ''' <summary>
    ''' Saves and then sets DialogResult, which closes a modally shown dialog with OK.
    ''' </summary>
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        UlozNastaveni()
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    ''' <summary>
    ''' Applies the settings without closing, so a later Cancel does not undo them.
    ''' </summary>
    Private Sub btnPouzit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPouzit.Click
        UlozNastaveni()
    End Sub

    ''' <summary>
    ''' Closes without saving, but anything already applied and any engine switch, which was written
    ''' immediately, stays in the registry.
    ''' </summary>
    Private Sub btnStorno_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnStorno.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' The browser opens at the current path, and the text box changes only when the user confirms
    ''' with OK.
    ''' </summary>
    Private Sub btnOutputFolder_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOutputFolder.Click
        Dim browser As New FolderBrowserDialog
        With browser
            .RootFolder = Environment.SpecialFolder.Desktop
            .SelectedPath = txtSavePath.Text
            .Description = "Vyberte složku pro umístění PDF souborů"
            If .ShowDialog = Windows.Forms.DialogResult.OK Then
                txtSavePath.Text = .SelectedPath
            End If
        End With
    End Sub

    ''' <summary>
    ''' Turning security off also resets print and copy to allowed, so both are saved as 1 while
    ''' security is off.
    ''' </summary>
    Private Sub chkPDFSecurity_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPDFSecurity.CheckedChanged
        If chkPDFSecurity.Checked Then
            cboSecureLevel.Enabled = True
            chkAllowPrint.Enabled = True
            chkAllowCopy.Enabled = True
        Else
            cboSecureLevel.Enabled = False
            chkAllowPrint.Enabled = False
            chkAllowCopy.Enabled = False
            chkAllowPrint.Checked = True
            chkAllowCopy.Checked = True
        End If
    End Sub

    ''' <summary>
    ''' All signature detail fields follow the checkbox together, including place and reason, which
    ''' NactiNastaveni does not set itself.
    ''' </summary>
    Private Sub chkPDFSignature_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles chkPDFSignature.CheckedChanged
        txtSignCert.Enabled = chkPDFSignature.Checked
        lblSignCert.Enabled = chkPDFSignature.Checked
        lblMisto.Enabled = chkPDFSignature.Checked
        lblDuvod.Enabled = chkPDFSignature.Checked
        txtPodpisMisto.Enabled = chkPDFSignature.Checked
        cboPodpisDuvod.Enabled = chkPDFSignature.Checked
    End Sub

    ''' <summary>
    ''' Handles both engine buttons, so one switch can run it twice, once for the button that clears
    ''' and once for the one that checks.
    ''' </summary>
    Private Sub rbtPrint2PDF_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtPdfCreator.CheckedChanged, rbtPrint2PDF.CheckedChanged

        cboOutputFormatCreator.Visible = rbtPdfCreator.Checked
        cboOutputFormat602.Visible = Not rbtPdfCreator.Checked

        If rbtPdfCreator.Checked Then
            ' PDFCreator does not offer Print2PDF signing, so that choice is moved to "no
            ' signature" before the option is disabled.
            If rbtPodpisPrint2PDF.Checked Then rbtPodpisNe.Checked = True
            rbtPodpisPrint2PDF.Enabled = False
            rbtPrint2PDF.Font = New Font(rbtPrint2PDF.Font, FontStyle.Regular)
            rbtPdfCreator.Font = New Font(rbtPdfCreator.Font, FontStyle.Bold)
        Else
            rbtPodpisPrint2PDF.Enabled = True
            rbtPrint2PDF.Font = New Font(rbtPrint2PDF.Font, FontStyle.Bold)
            rbtPdfCreator.Font = New Font(rbtPdfCreator.Font, FontStyle.Regular)
        End If

        ' UseCreator is written before the reload because NactiNastaveni picks its branch from
        ' that stored value; without the write, the reload would restore the old engine. The
        ' Visible check keeps this write and reload from running while the button is not visible.
        If rbtPrint2PDF.Visible Then
            PisRegFx("UseCreator", IIf(rbtPdfCreator.Checked, "1", "0"), RegistryValueKind.String)
            NactiNastaveni()
        End If
    End Sub

    ''' <summary>
    ''' Choosing SecureBB clears PDF security, and clearing it through the chkPDFSecurity handler
    ''' also resets print and copy to allowed.
    ''' </summary>
    Private Sub rbtPodpisSecureBB_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtPodpisSecureBB.CheckedChanged
        chkPDFSecurity.Checked = False
        chkPDFSecurity.Enabled = False
        cboSecureLevel.Enabled = False
    End Sub

    ''' <summary>
    ''' Runs for both the "none" and Print2PDF buttons whenever either changes state, including when
    ''' it is being cleared, and re-enables the security controls.
    ''' </summary>
    Private Sub rbtPodpisNe_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtPodpisNe.CheckedChanged, rbtPodpisPrint2PDF.CheckedChanged
        chkPDFSecurity.Enabled = True
        cboSecureLevel.Enabled = True
    End Sub

    ''' <summary>
    ''' The path controls work only when the separate output folder is chosen; with output next to
    ''' the source they are disabled but keep their text.
    ''' </summary>
    Private Sub rbtVystup_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles rbtVystupSlozka.CheckedChanged, rbtVystupJakoZdroj.CheckedChanged
        txtSavePath.Enabled = rbtVystupSlozka.Checked
        lblSavePath.Enabled = rbtVystupSlozka.Checked
        btnOutputFolder.Enabled = rbtVystupSlozka.Checked
    End Sub
End Class
