''' <summary>
''' Shows the certificates of the Windows "MY" system store in a grid so the user can pick one for
''' signing, together with the signing place, author, reason and a visible-signature flag. The
''' constructor initializes the SecureBlackbox PDF units, fills the grid and then restores the
''' remembered values from the registry. That order matters because restoring selects a grid row by
''' its stored index. Grid rows are added in store order, so a row index equals the certificate's
''' position in UlozisteCert.Certificates. After OK the caller reads that index from
''' VybranyCertIndex.
''' </summary>
Public Class frmVyberBBCertifikat
    Private UlozisteCert As SBWinCertStorage.TElWinCertStorage
    Private Document As SBPDF.TElPDFDocument
    Private PublicKeyHandler As SBPDFSecurity.TElPDFPublicKeySecurityHandler
    Private CertStorage As SBCustomCertStorage.TElMemoryCertStorage
    Private Cert As SBX509.TElX509Certificate
    ''' <summary>
    ''' Stays -1 until OK is clicked while the grid has a current row.
    ''' </summary>
    Private _VybranyCertIndex As Integer = -1

    ''' <summary>
    ''' The Integer field is returned through implicit conversion to String, so no selection reads
    ''' as "-1".
    ''' </summary>
    Friend ReadOnly Property VybranyCertIndex() As String
        Get
            Return _VybranyCertIndex
        End Get
    End Property

    ''' <summary>
    ''' Procedura pro nastavení parametrů dialogu
    ''' </summary>
    ''' <history>  
    '''     27.04.2010  Createed
    ''' </history>
    Sub New()
        ' This call is required by the Windows Form Designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        SBUtils.__Global.SetLicenseKey(SBUtils.__Global.BytesOfString("<SECUREBLACKBOX_LICENSE_KEY>"))
        SBPDF.__Global.Initialize()
        SBPDFSecurity.__Global.Initialize()
        Document = New SBPDF.TElPDFDocument
        PublicKeyHandler = New SBPDFSecurity.TElPDFPublicKeySecurityHandler
        CertStorage = New SBCustomCertStorage.TElMemoryCertStorage
        UlozisteCert = New SBWinCertStorage.TElWinCertStorage
        Cert = New SBX509.TElX509Certificate
        ' The grid must be filled before NacistZapamatovane runs, because that method looks up
        ' rows by index.
        NaplnitSeznamCertifikatu()
        NacistZapamatovane()
    End Sub
    Private Sub NaplnitSeznamCertifikatu()
        ' The Finally block ensures EndUpdate runs even if Clear or Add throws.
        UlozisteCert.SystemStores.BeginUpdate()
        Try
            UlozisteCert.SystemStores.Clear()
            UlozisteCert.SystemStores.Add("MY")
        Finally
            UlozisteCert.SystemStores.EndUpdate()
        End Try

        Dim i As Integer
        With dgvCertifikaty
            .RowHeadersVisible = False
            .Rows.Clear()
            .ColumnCount = 5
            .Columns(0).Width = 32
            .Columns(0).HeaderText = "Č."
            .Columns(0).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .Columns(0).Visible = False
            .Columns(1).Width = 180
            .Columns(1).HeaderText = "Název"
            .Columns(2).Width = 180
            .Columns(2).HeaderText = "Vydavatel"
            .Columns(3).Width = 112
            .Columns(3).HeaderText = "Platnost od"
            .Columns(4).Width = 112
            .Columns(4).HeaderText = "Platnost do"

            'ULOZISTE CERTIFIKATU
            For i = 0 To UlozisteCert.Count - 1
                .Rows.Add()
                ' Rows.Count is read after Add, which gives 1-based numbering: for i = 0 the cell
                ' holds "1".
                .Rows(i).Cells(0).Value = .Rows.Count.ToString()
                .Rows(i).Cells(1).Value = UlozisteCert.Certificates(i).SubjectName.CommonName
                .Rows(i).Cells(2).Value = UlozisteCert.Certificates(i).IssuerName.CommonName
                .Rows(i).Cells(3).Value = UlozisteCert.Certificates(i).ValidFrom
                .Rows(i).Cells(4).Value = UlozisteCert.Certificates(i).ValidTo

                If chkJenPlatne.Checked = True Then
                    ' A certificate is hidden when it is already expired (ValidTo at or before
                    ' now) or not yet valid (ValidFrom at or after now). A certificate that
                    ' expired yesterday is therefore hidden.
                    If CDate(UlozisteCert.Certificates(i).ValidTo) <= Now() Or CDate(UlozisteCert.Certificates(i).ValidFrom) >= Now() Then .Rows(i).Visible = False
                End If

            Next
        End With
        System.Windows.Forms.Cursor.Current = System.Windows.Forms.Cursors.Default
    End Sub
    Private Sub NacistZapamatovane()
        Try
            txtPodpisMisto.Text = Registr.CtiRegFx("bbMisto", "")
            txtPodpisAutor.Text = Registr.CtiRegFx("bbAutor", "")
            cboPodpisDuvod.Text = Registr.CtiRegFx("bbDuvod", "")
            chkPodpisViditelny.Checked = IIf(Registr.CtiRegFx("bbViditelnyPodpis", "0") = "1", True, False)

            ' Val turns the stored text into a number, and a missing value gives 0, the first row.
            ' If the index has no row, for example in an empty grid, Rows throws and the Catch
            ' shows the message box.
            Dim lClIndex As Integer = Val(Registr.CtiRegFx("bbCertIndex", "0"))

            With dgvCertifikaty
                ' Hidden rows are skipped, so a stored index that points at a filtered-out
                ' certificate leaves no row selected.
                If .Rows(lClIndex).Visible = True Then
                    .FirstDisplayedScrollingRowIndex = .Rows(lClIndex).Index
                    .Refresh()
                    .CurrentCell = .Rows(lClIndex).Cells(1)
                    .Rows(lClIndex).Selected = True
                End If
            End With

        Catch ex As Exception
            MsgBox("Nezdařilo se načtení uložených hodnot pro výběr certifikátu" + vbNewLine + "Pokračujte klepnutím na OK a vybrete cerifikát pro podpis" + vbNewLine + vbNewLine + ex.Message, vbInformation, "Upozornění")
        End Try
    End Sub


    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' With no current row the dialog stays open and nothing is saved.
        If dgvCertifikaty.CurrentRow Is Nothing Then Exit Sub
        _VybranyCertIndex = dgvCertifikaty.CurrentRow.Index

        Registr.PisRegFx("bbMisto", txtPodpisMisto.Text, Microsoft.Win32.RegistryValueKind.String)
        Registr.PisRegFx("bbAutor", txtPodpisAutor.Text, Microsoft.Win32.RegistryValueKind.String)
        Registr.PisRegFx("bbDuvod", cboPodpisDuvod.Text, Microsoft.Win32.RegistryValueKind.String)
        Registr.PisRegFx("bbViditelnyPodpis", IIf(chkPodpisViditelny.Checked, "1", "0"), Microsoft.Win32.RegistryValueKind.String)

        ' The grid row index is saved so the same row is selected again the next time the dialog
        ' opens.
        Registr.PisRegFx("bbCertIndex", _VybranyCertIndex.ToString, Microsoft.Win32.RegistryValueKind.String)

        ' Setting DialogResult closes the dialog when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.OK
    End Sub

    Private Sub btnStorno_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnStorno.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmVyberBBCertifikat_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

    End Sub

    Private Sub chkJenPlatne_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkJenPlatne.CheckedChanged
        ' CanFocus is false until the form is visible and enabled, so the list is rebuilt only
        ' when the checkbox changes on a shown form.
        If Me.CanFocus = True Then
            ' NacistZapamatovane overwrites these fields with registry values. The user's unsaved
            ' edits are kept here and put back afterwards, so only the row selection comes from
            ' the registry.
            Dim lMisto As String = txtPodpisMisto.Text
            Dim lAutor As String = txtPodpisAutor.Text
            Dim lDuvod As String = cboPodpisDuvod.Text
            Dim lViditelny As Boolean = chkPodpisViditelny.Checked
            NaplnitSeznamCertifikatu()
            NacistZapamatovane()
            txtPodpisMisto.Text = lMisto
            txtPodpisAutor.Text = lAutor
            cboPodpisDuvod.Text = lDuvod
            chkPodpisViditelny.Checked = lViditelny
        End If
    End Sub
End Class
