' Shows one debtor passed in from outside in a read-only dialog. Identity fields and the ISIR
' state fill text boxes, and the addresses bind to a grid whose columns are built by hand. The
' state box is coloured according to the state value. Checking ISIR opens a child dialog, then
' reloads the debtor by its Id and redraws the state fields and colour.
Imports Syvafen.Fenix.IRE.Business
Imports System.Windows.Forms

Public Class FrmDluznikDetail
    Private ReadOnly _dluznik As Dluznik 'dluznik ktery byl predan

    'konstruktor
    Public Sub New(ByVal vDluznik As Dluznik)
        MyBase.new()
        InitializeComponent()
        Me.StartPosition = FormStartPosition.CenterParent
        ' The wait cursor stays until the Activated handler resets it when the form first shows.
        Me.Cursor = Cursors.WaitCursor
        _dluznik = vDluznik
        ' With no debtor every field stays empty, and ObarviStav is skipped, since it would
        ' dereference Nothing.
        If (_dluznik Is Nothing) Then Exit Sub
        With _dluznik
            Me.Text = "Plátce pohledávek - " & .Nazev
            Me.txtIc.Text = .Ico
            Me.txtRc.Text = .RodneCislo
            Me.txtTyp.Text = .TypDluz.ToString
            Me.txtDatNarozeni.Text = .DatumNarozeniStr
            Me.txtTitul.Text = .TitulPred
            Me.txtJmeno.Text = .Jmeno
            Me.txtPrijmeni.Text = .Prijmeni
            Me.txtTitulZa.Text = .TitulZa

            Me.txtStavIsir.Text = .StavIsirStr
            Me.txtStavIsirOd.Text = .StavIsirOdStr
            ' Any columns generated by this binding are removed by Columns.Clear in
            ' NastavHlavicku, so only the columns added there remain.
            Me.dgvAdresy.DataSource = .Adresy
            NastavHlavicku()
        End With
        ObarviStav()
    End Sub
    Private Sub ObarviStav()
        ' barva pozadi
        Me.txtStavIsir.BackColor = StavKonkursu.DejBarvuPozadiStavu(_dluznik.StavIsir)
        Me.txtStavIsir.ForeColor = Color.Blue
    End Sub
    Private Sub NastavHlavicku()
        ' hlavicka datagridu
        With Me.dgvAdresy
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()
            ' Each call adds one column with a header, a name matching an address property, a
            ' width, an alignment and a flag.
            UiTools.PridejSloupec(dgvAdresy, "Ulice", "Ulice", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Č.dom.", "CisloDomovni", 200, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Č.orien.", "CisloOrientacni", 400, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "PSČ", "PSC", 60, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Místo", "Misto", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Okres", "Okres", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Země", "Zeme", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Typ adresy", "ModAdresy", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmDluznikDetail_Activated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmDluznikDetail_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' F1 opens the help topic for this dialog.
        Helper.ZobrazTema(Me, "frmDluznikDetail.htm")
    End Sub

    Private Sub btnOveritISIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOveritISIR.Click
        If (_dluznik Is Nothing) Then Exit Sub
        Dim dialog As FrmStavSubjektuISIR
        Me.Cursor = Cursors.WaitCursor
        dialog = New FrmStavSubjektuISIR(Me._dluznik)
        dialog.ShowDialog(Me)
        dialog.Dispose()
        Me.Cursor = Cursors.WaitCursor
        Me.Refresh()

        'prenacteni objektu po update - zepetne nacteni z nove ulozenych hodnot z DB
        _dluznik.NaplnSeDleId(_dluznik.Id)

        'po zpetnem navratu z editace ulozit nove hodnoty 
        Me.txtStavIsir.Text = _dluznik.StavIsirStr
        ' Only the two state fields and the colour are refreshed, and the other boxes keep their
        ' first values.
        Me.txtStavIsirOd.Text = _dluznik.StavIsirOdStr
        ObarviStav()

        Me.Refresh()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub txtStavIsir_DoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtStavIsir.DoubleClick
        If (_dluznik Is Nothing) Then Exit Sub
        Dim dialogStav As New FrmStavKonkursuDetail(_dluznik.StavIsir)
        dialogStav.ShowDialog()
        dialogStav.Dispose()
        ' Resetting DialogResult keeps this form open after the nested dialog closes.
        Me.DialogResult = DialogResult.None
    End Sub
End Class
