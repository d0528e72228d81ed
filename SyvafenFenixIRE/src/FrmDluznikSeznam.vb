Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.IRE.UI

''' <summary>
''' Seznam dlužníků (plátců pohledávek) s filtrem typu, stavu a stavu v ISIR; detail, ověření jednoho
''' nebo vybraných dlužníků v ISIR a výstup do CSV. Obdoba seznamu ekonomických subjektů.
''' </summary>
Public Class FrmDluznikSeznam
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Indexes of the Číslo and Název columns used by the Enter search. They follow the column
    ''' order in NastavitHlavicku, where Id is 0, and must change with it.
    ''' </summary>
    Private Const ColumnIdxCislo As Integer = 1
    Private Const ColumnIdxNazev As Integer = 2

    Friend WithEvents tspToolbar As New ToolStrip
    Friend WithEvents tscboTypDluznika As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .ToolTipText = "Typ dlužníka"}
    Friend WithEvents tscboStavDluznika As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .ToolTipText = "Stav dlužníka"}
    Friend WithEvents tscboStavIsir As New ToolStripComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .ToolTipText = "Stav v ISIR"}
    Friend WithEvents tsbDetail As New ToolStripButton("Detail")
    Friend WithEvents tsbOveritIsir As New ToolStripButton("Ověřit v ISIR")
    Friend WithEvents tsbOveritDavkove As New ToolStripButton("Ověřit vybrané")
    Friend WithEvents tsbToExcel As New ToolStripButton("CSV")
    Friend WithEvents chkJakykolivZaznam As New CheckBox With {.Text = "Jakýkoliv záznam v ISIR", .Dock = DockStyle.Left, .Width = 180}
    Friend WithEvents txtHledat As New TextBox With {.Dock = DockStyle.Right, .Width = 150}
    Friend WithEvents dgvDluznici As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoGenerateColumns = False,
                                                           .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .RowHeadersVisible = False}
    Friend lblPocet As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}

    Public Sub New()
        Me.Text = "Dlužníci pohledávek"
        Me.Name = "FrmDluznikSeznam"
        Me.Size = New Size(900, 500)
        tspToolbar.Items.AddRange(New ToolStripItem() {tscboTypDluznika, tscboStavDluznika, tscboStavIsir, New ToolStripSeparator,
                                                       tsbDetail, tsbOveritIsir, tsbOveritDavkove, New ToolStripSeparator, tsbToExcel})
        Dim pnlDole As New Panel With {.Dock = DockStyle.Bottom, .Height = 24}
        pnlDole.Controls.AddRange(New Control() {lblPocet, chkJakykolivZaznam, txtHledat})
        Me.Controls.AddRange(New Control() {dgvDluznici, pnlDole, tspToolbar})

        ' Each combo lists every value of its enum, and NaplnSeznam casts the selected item back
        ' to that enum.
        For Each typ In System.Enum.GetValues(GetType(Dluznik.ETypDluznika)) : tscboTypDluznika.Items.Add(typ) : Next
        For Each stav In System.Enum.GetValues(GetType(Dluznik.EFiltrStav)) : tscboStavDluznika.Items.Add(stav) : Next
        For Each stav In System.Enum.GetValues(GetType(StavKonkursu.EStavIsirFiltr)) : tscboStavIsir.Items.Add(stav) : Next
        ' Setting SelectedItem raises SelectedIndexChanged, but Filtr_Changed does nothing yet
        ' because the grid has no columns until Load.
        tscboTypDluznika.SelectedItem = Dluznik.ETypDluznika._Všechny
        tscboStavDluznika.SelectedItem = Dluznik.EFiltrStav._Všechny
        tscboStavIsir.SelectedItem = StavKonkursu.EStavIsirFiltr._Všichni_
    End Sub

    ''' <summary>
    ''' Reloads the rows from DluznikList using the three combo values and the checkbox, binds them
    ''' through SetDataSourceKeepSortOrder, then recolours rows and updates the count label.
    ''' </summary>
    Private Sub NaplnSeznam()
        Me.Cursor = Cursors.WaitCursor
        dgvDluznici.SetDataSourceKeepSortOrder(
            DluznikList.DejSeznamDluzniku(CType(tscboTypDluznika.SelectedItem, Dluznik.ETypDluznika),
                                          CType(tscboStavDluznika.SelectedItem, Dluznik.EFiltrStav),
                                          CType(tscboStavIsir.SelectedItem, StavKonkursu.EStavIsirFiltr),
                                          chkJakykolivZaznam.Checked))
        ' Colours are per-row styles, so they are reapplied after every rebind and, through
        ' dgvDluznici_Sorted, after every sort.
        ObarviStavy()
        ' Called directly so the count label reflects the new row set.
        dgvDluznici_SelectionChanged(Nothing, Nothing)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub NastavitHlavicku()
        ' Clearing first keeps repeated calls from duplicating columns. A non-zero column count is
        ' also the signal Filtr_Changed waits for.
        dgvDluznici.Columns.Clear()
        UiTools.PridejSloupec(dgvDluznici, "Id", "Id", 60, DataGridViewContentAlignment.MiddleCenter, Nothing, False)
        UiTools.PridejSloupec(dgvDluznici, "Číslo", "Cislo", 90, DataGridViewContentAlignment.MiddleCenter)
        UiTools.PridejSloupec(dgvDluznici, "Název", "Nazev", 300, DataGridViewContentAlignment.MiddleLeft)
        UiTools.PridejSloupec(dgvDluznici, "Narozen(a)", "DatumNarozeniStr", 90, DataGridViewContentAlignment.MiddleCenter)
        UiTools.PridejSloupec(dgvDluznici, "Stav v ISIR", "StavIsirStr", 100, DataGridViewContentAlignment.MiddleCenter)
        UiTools.PridejSloupec(dgvDluznici, "Ověřeno", "StavIsirOdStr", 100, DataGridViewContentAlignment.MiddleCenter, "Datum posledního ověření v ISIR")
    End Sub

    Private Sub ObarviStavy()
        For Each radek As DataGridViewRow In dgvDluznici.Rows
            Dim d As Dluznik = CType(radek.DataBoundItem, Dluznik)
            ' Rows whose StavIsir is 0 or less keep the default background.
            If d.StavIsir > 0 Then radek.DefaultCellStyle.BackColor = StavKonkursu.DejBarvuPozadiStavu(d.StavIsir)
        Next
    End Sub

    Private Function VybranyDluznik() As Dluznik
        ' Returns Nothing when the grid has no current row, for example on an empty list.
        If dgvDluznici.CurrentRow Is Nothing Then Return Nothing
        Return CType(dgvDluznici.CurrentRow.DataBoundItem, Dluznik)
    End Function

    Private Sub FrmDluznikSeznam_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' Columns must exist before data is bound, because AutoGenerateColumns is False and the
        ' bound Dluznik objects would otherwise show nothing.
        NastavitHlavicku()
        NaplnSeznam()
    End Sub

    Private Sub Filtr_Changed(sender As Object, e As EventArgs) Handles tscboTypDluznika.SelectedIndexChanged, tscboStavDluznika.SelectedIndexChanged,
                                                                       tscboStavIsir.SelectedIndexChanged, chkJakykolivZaznam.CheckedChanged
        ' Skips reloading while the constructor sets the initial filters, so the first load
        ' happens only once, in Load.
        If dgvDluznici.Columns.Count > 0 Then NaplnSeznam()
    End Sub

    Private Sub dgvDluznici_SelectionChanged(sender As Object, e As EventArgs) Handles dgvDluznici.SelectionChanged
        lblPocet.Text = UiTools.DejPoctyNeboPozici(dgvDluznici, "")
    End Sub

    Private Sub dgvDluznici_Sorted(sender As Object, e As EventArgs) Handles dgvDluznici.Sorted
        ObarviStavy()
    End Sub

    ''' <summary>
    ''' Also handles double-clicking the grid, so both open the detail of the current row.
    ''' </summary>
    Private Sub tsbDetail_Click(sender As Object, e As EventArgs) Handles tsbDetail.Click, dgvDluznici.DoubleClick
        If VybranyDluznik() Is Nothing Then Exit Sub
        Dim frm As New FrmDluznikDetail(VybranyDluznik())
        frm.ShowDialog(Me)
    End Sub

    Private Sub tsbOveritIsir_Click(sender As Object, e As EventArgs) Handles tsbOveritIsir.Click
        Dim d As Dluznik = VybranyDluznik()
        If d Is Nothing Then Exit Sub
        Dim frm As New FrmStavSubjektuISIR(d)
        frm.ShowDialog(Me)
        ' The same Dluznik object reloads itself by its Id and the grid repaints, so only that row
        ' changes without rebinding the list.
        d.NaplnSeDleId(d.Id)
        dgvDluznici.Refresh()
    End Sub

    Private Sub tsbOveritDavkove_Click(sender As Object, e As EventArgs) Handles tsbOveritDavkove.Click
        ' The Ids come from all selected rows, not only the current one, and go to the batch
        ' dialog as payer-type subjects. The whole list is reloaded afterwards because many rows
        ' may have changed.
        If dgvDluznici.SelectedRows.Count = 0 Then Exit Sub
        Dim ids As New List(Of Integer)
        For Each radek As DataGridViewRow In dgvDluznici.SelectedRows
            ids.Add(CType(radek.DataBoundItem, Dluznik).Id)
        Next
        Dim frm As New frmHromadneOverovani(ids.ToArray(), SledovanySubjekt.ETypExtSubjektu.Plátce_poh)
        frm.ShowDialog(Me)
        NaplnSeznam()
    End Sub

    Private Sub txtHledat_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHledat.KeyDown
        ' Searches the Číslo and Název columns on Enter. The box is cleared only when a match is
        ' found, so a failed search keeps the typed text.
        If e.KeyCode = Keys.Enter AndAlso UiTools.NajdiVGriduAOznac(txtHledat.Text, dgvDluznici, ColumnIdxCislo, ColumnIdxNazev) Then txtHledat.Text = ""
    End Sub

    Private Sub tsbToExcel_Click(sender As Object, e As EventArgs) Handles tsbToExcel.Click
        ' Fields are separated by tabs even though the button is labelled CSV.
        Dim sep As String = vbTab
        Dim soubor As String = IoTools.DejNazevSouboruProVystupDoExcelu("_Dluznici", "")
        IoTools.ZapisRadekSouboru("Dlužníci pohledávek", soubor)
        IoTools.ZapisRadekSouboru("Číslo" & sep & "Název" & sep & "Narozen(a)" & sep & "Stav ISIR" & sep & "Ověřeno", soubor)
        ' Rows are written in the grid's current order, so the file follows the user's sort and
        ' filter.
        For Each radek As DataGridViewRow In dgvDluznici.Rows
            Dim d As Dluznik = CType(radek.DataBoundItem, Dluznik)
            IoTools.ZapisRadekSouboru(" " & d.Cislo & sep & d.Nazev & sep & d.DatumNarozeniStr & sep & d.StavIsirStr & sep & d.StavIsirOdStr, soubor)
        Next
        ' Opens the written file in whatever program the shell associates with its extension.
        Process.Start(soubor)
    End Sub

    Private Sub FrmDluznikSeznam_FormClosed(sender As Object, e As FormClosedEventArgs) Handles MyBase.FormClosed
        ' Saves the window's state when it closes, through FormStateSaver.
        FormStateSaver.Ulozit(Me)
    End Sub
End Class
