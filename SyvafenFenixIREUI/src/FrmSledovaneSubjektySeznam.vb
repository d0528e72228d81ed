' A form lists monitored subjects with their ISIR state and lets the user filter them, verify
' selected or all rows against ISIR in paced batches, open a detail dialog, delete rows, print a
' report and export a tab-separated file. Two toolbars exist: when Globalni.NamedPipesCmdStart is
' set, ToolStripMenuBtns and its combo tscboStavKonkursu1 are used, otherwise ToolStrip1 and
' tscboStavKonkursu, and NaplnSeznam reads whichever combo matches that flag. Load builds the grid
' columns before filling it. Each reload, sort, verification or detail edit ends with ObarviStavy
' recolouring the rows by state.
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.IRE.Business.Nastaveni
Imports Syvafen.Fenix.SpolecneKlient
Imports Microsoft.Reporting.WinForms

Public Class FrmSledovaneSubjektySeznam

#Region "Member declarations"
    'indexy sloupců
    Const ColumnIdxIC As Integer = 0
    Const ColumnIdxRC As Integer = 1
    Const ColumnIdxNazev As Integer = 3
#End Region

#Region "Constructors"
    ''' <summary>
    ''' Only the toolbar that matches NamedPipesCmdStart is shown, and only its combo is filled.
    ''' Setting SelectedIndex here raises SelectedIndexChanged, but that handler does no reload yet
    ''' because the grid has no DataSource until Load.
    ''' </summary>
    Public Sub New()

        ' Tato metoda je volána Návrhářem Windows Form.
        InitializeComponent()

        ' Přidejte libovolný inicializační kód po inicializaci funkcí.
        If Globalni.NamedPipesCmdStart Then
            ' jen pro DS přithostování ------------------------------------------------

            ToolStrip1.Visible = False
            ToolStripMenuBtns.Visible = True
            ' The combo is bound to the enum values themselves, so SelectedItem is an
            ' EStavIsirFiltr value that NaplnSeznam can cast back with CType.
            tscboStavKonkursu1.ComboBox.DataSource = [Enum].GetValues(GetType(StavKonkursu.EStavIsirFiltr))
            If tscboStavKonkursu1.Items.Count > 0 Then
                tscboStavKonkursu1.SelectedIndex = 0
            End If

        Else

            ' default jako dosud ------------------------------------------------------

            ToolStrip1.Visible = True
            ToolStripMenuBtns.Visible = False
            tscboStavKonkursu.ComboBox.DataSource = [Enum].GetValues(GetType(StavKonkursu.EStavIsirFiltr))
            If tscboStavKonkursu.Items.Count > 0 Then
                tscboStavKonkursu.SelectedIndex = 0
            End If
        End If

    End Sub
#End Region

#Region " Methods "

    ''' <summary>
    ''' With AutoGenerateColumns off, only the columns added here appear. Each column binds to the
    ''' named SledovanySubjekt property. Clearing first keeps a repeated call from duplicating
    ''' columns.
    ''' </summary>
    Private Sub InitGridHeader()
        With Me.dgvSledovaneSubjekty
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()
            PridejSloupec(Me.dgvSledovaneSubjekty, "IČO", "IcoSubjektu", 70, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "RČ", "RcSubjektu", 80, DataGridViewContentAlignment.MiddleCenter, "Rodné číslo", True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Narození", "DatumNarozeniStr", 75, DataGridViewContentAlignment.MiddleCenter, "Datum narození", True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Název", "NazevSubjektuUplny", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Stav", "StavKonkursuStr", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Stav od", "StavOd", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Ověřeno", "DatumOvereni", 100, DataGridViewContentAlignment.MiddleCenter, "Datum posledního ověření v ISIR", True)
            ' This is a checkbox column bound to ZmenaStavu, so rows whose state changed at the
            ' last verification can be seen at a glance.
            PridejSloupecCheckBox(Me.dgvSledovaneSubjekty, "Změna", "ZmenaStavu", 55, DataGridViewContentAlignment.MiddleCenter, "Indikuje změnu stavu při posledním ověřování")
            ' This URL column binds to urlDetailRizeni. The grid's double-click handler tries to
            ' open it through OpenWebIsirFromCurrentCell before falling back to the detail dialog.
            PridejSloupecUrl(Me.dgvSledovaneSubjekty, "Detail v ISIR", "urlDetailRizeni", 80, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Předchozí stav", "StavKonkursuPredchoziStr", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Předchozí stav od", "StavOdPredchozi", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            PridejSloupec(Me.dgvSledovaneSubjekty, "Sledován od", "SledovanOd", 75, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        End With
    End Sub

    ''' <summary>
    ''' Reloads the list from the business layer using the state filter, the any-record flag and the
    ''' without-subscriber flag. SetDataSourceKeepSortOrder keeps the user's sort column across
    ''' reloads.
    ''' </summary>
    Private Sub NaplnSeznam()
        Cursor = Cursors.WaitCursor

        ' Branches on the same flag as the constructor, because only the combo of the visible
        ' toolbar has items and a selected value.
        If Globalni.NamedPipesCmdStart Then
            dgvSledovaneSubjekty.SetDataSourceKeepSortOrder(SledovanySubjektList.DejSeznamSledovanychSubjektu(CType(tscboStavKonkursu1.SelectedItem, StavKonkursu.EStavIsirFiltr), chkJakykolivZaznam.Checked, chkSubjBezPredplatitele.Checked))
        Else
            dgvSledovaneSubjekty.SetDataSourceKeepSortOrder(SledovanySubjektList.DejSeznamSledovanychSubjektu(CType(tscboStavKonkursu.SelectedItem, StavKonkursu.EStavIsirFiltr), chkJakykolivZaznam.Checked, chkSubjBezPredplatitele.Checked))
        End If

        ' New rows start with the default style, so they are coloured right after binding.
        ObarviStavy()

        ' The selection handler is called directly so the row-count label and the Detail button
        ' reflect the newly bound rows.
        DgvSledovaneSubjekty_SelectionChanged(Nothing, Nothing)
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Verifies each bound subject in ISIR and reloads it in place, so the grid's objects change
    ''' without rebinding. The index variable counts every row, including skipped ones, and drives
    ''' the progress bar. The pocitadlo variable counts only subjects that were actually verified
    ''' and drives the pause between batches.
    ''' </summary>
    Private Sub OveritSubjektyRows(rows As ICollection)
        Dim ss As SledovanySubjekt
        Dim index As Integer = 1
        Dim pocet As Integer = rows.Count
        Dim pocitadlo As Integer = 0
        For Each dRow As DataGridViewRow In rows
            ss = CType(dRow.DataBoundItem, SledovanySubjekt)
            If ss IsNot Nothing Then
                ' subjekty ověřené v posledních WsBatchExclude hodinách se přeskočí
                If DateDiff(DateInterval.Hour, ss.DejPosledniDatumOvereni, Now) >= Globalni.WsBatchExclude Then
                    lblInfo.Text = String.Format("Zpracovává se:  ({0}/{1}) {2}", index.ToString(), pocet.ToString(), ss.NazevSubjektu)
                    ' zjistíme stav ISIR a uložíme jako další stav
                    ss.OveritVIsir()
                    ' načteme objekt do paměti
                    ss.NactiSeDleId(ss.Id)
                    ' For example, with WsBatchSize = 10 and WsBatchPause = 5, the thread sleeps
                    ' 5000 ms after the 10th, 20th, 30th… verified subject, then the counter
                    ' restarts at zero.
                    pocitadlo += 1
                    If pocitadlo >= Globalni.WsBatchSize Then
                        pocitadlo = 0
                        Threading.Thread.Sleep(Globalni.WsBatchPause * 1000)
                    End If
                    ' Repaints the form so the label and progress bar update while the loop keeps
                    ' the thread busy.
                    Me.Refresh()
                End If
            End If
            ' The division is done in floating point before CInt rounds the result. For example,
            ' with Maximum 100 and 3 rows, the values are 33, 67 and 100, so the bar ends full
            ' once the last row is processed.
            pgbPrubeh.Value = CInt(pgbPrubeh.Maximum * index / pocet)
            index += 1
        Next
    End Sub

    ''' <summary>
    ''' Asks for confirmation before a batch run, and asks a second time, with No as the default,
    ''' when more than WsBatchSize rows are involved. An empty collection does nothing, which also
    ''' keeps OveritSubjektyRows from dividing by zero.
    ''' </summary>
    Private Sub OveritIsirDavkove(rows As ICollection)
        Dim pocet As Integer = rows.Count
        'upozornění na možné přetížení web. služby nad WsBatchSize subjektů najednou
        If pocet > Globalni.WsBatchSize Then
            If MsgBox("Z důvodu možného přetížení webové služby ISIR není doporučeno ověřovat více než " & Globalni.WsBatchSize.ToString() & " subjektů najednou!" & vbCrLf & "Opravdu chcete nyní ověřit " & pocet.ToString() & " subjektů?", MsgBoxStyle.YesNo Or MsgBoxStyle.Exclamation Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Pozor") = MsgBoxResult.No Then
                Exit Sub
            End If

        End If
        If pocet > 0 Then
            If MsgBox("Chcete spustit dávkové ověření vybraných subjektů (" & pocet.ToString & ") v ISIR?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Pozor") = MsgBoxResult.Yes Then
                Cursor = Cursors.WaitCursor
                lblInfo.Visible = True
                pgbPrubeh.Visible = True
                ' Label and progress bar are shown only for the length of the run and are reset
                ' afterwards, so the next run starts at zero.
                OveritSubjektyRows(rows)
                lblInfo.Text = ""
                pgbPrubeh.Value = 0
                pgbPrubeh.Visible = False

                ' Verification may have changed each object's StavKonkursu, so the row colours are
                ' reapplied without reloading the list.
                ObarviStavy()

                Refresh()
                Cursor = Cursors.Default
            End If
        End If
    End Sub

    ''' <summary>
    ''' Only the highlighted rows are verified. The dialog text shows their count.
    ''' </summary>
    Private Sub OveritVybrane()
        If dgvSledovaneSubjekty.SelectedRows.Count > 0 Then
            OveritIsirDavkove(dgvSledovaneSubjekty.SelectedRows)
        End If
    End Sub

    ''' <summary>
    ''' Passes every grid row, in the current sort order, to the batch verification.
    ''' </summary>
    Private Sub OveritVsechny()
        If dgvSledovaneSubjekty.Rows.Count >= 0 Then
            OveritIsirDavkove(dgvSledovaneSubjekty.Rows)
        End If
    End Sub

    ''' <summary>
    ''' Opens the detail dialog for the current row's subject by Id. After it closes, DbNactiZnovu
    ''' refreshes the bound object so the grid shows any edits.
    ''' </summary>
    Private Sub ZobrazitDetail()
        If dgvSledovaneSubjekty.CurrentRow IsNot Nothing Then
            Dim ss As SledovanySubjekt = CType(dgvSledovaneSubjekty.CurrentRow.DataBoundItem, SledovanySubjekt)
            Dim f As New FrmSledovanySubjektDetail(ss.Id)
            f.ShowDialog()
            ss.DbNactiZnovu()
            ' An Abort result triggers a full reload. Any other result only recolours, because the
            ' edited object was already refreshed in place.
            If f.DialogResult = DialogResult.Abort Then
                ' do dialogu vstupuji v režimu Tisk detailu přímo
                ' na výstupu z něj se vracím do hlavního okna aplikace
                ' a sestavu vyvolám z jeho toolstripu.
                NaplnSeznam()
            Else
                ObarviStavy()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Each row takes its background from the bound subject's StavKonkursu.BarvaPozadi. The colour
    ''' is set per row, which is why it is reapplied after reloads, verification and sorting.
    ''' </summary>
    Private Sub ObarviStavy()
        For Each dRow As DataGridViewRow In dgvSledovaneSubjekty.Rows
            dRow.DefaultCellStyle.BackColor = CType(dRow.DataBoundItem, SledovanySubjekt).StavKonkursu.BarvaPozadi
        Next
        Refresh()
    End Sub

    ''' <summary>
    ''' Writes a title line, a header line and then one tab-separated line per grid row in the
    ''' current display order, then opens the file with Process.Start.
    ''' </summary>
    Private Sub VystupDoExceluCsv()
        Dim sep As String = vbTab
        Dim filename As String = IoTools.DejNazevSouboruProVystupDoExcelu("_Sledovane_subjekty", "")
        ' The order of the header fields must stay aligned with the order of the fields in each
        ' data line below; both have seven columns.
        Dim hlavicka As String = "IČO" & sep &
                                 "RČ" & sep &
                                 "Název" & sep &
                                 "Sledován od" & sep &
                                 "Stav ISIR" & sep &
                                 "Stav od" & sep &
                                 "Ověřeno"
        IoTools.ZapisRadekSouboru("Sledované subjekty", filename)
        IoTools.ZapisRadekSouboru(hlavicka, filename)
        Cursor = Cursors.WaitCursor
        For Each dRow As DataGridViewRow In dgvSledovaneSubjekty.Rows
            Dim ss As SledovanySubjekt = CType(dRow.DataBoundItem, SledovanySubjekt)
            ' IČO and RČ are written with a leading space before the value.
            Dim line As String = " " & ss.IcoSubjektu & sep &
                                 " " & ss.RcSubjektu & sep &
                                 ss.NazevSubjektu & sep &
                                 ss.SledovanOd & sep &
                                 ss.StavKonkursu.Stav & sep &
                                 ss.StavOd & sep &
                                 ss.DatumOvereni
            IoTools.ZapisRadekSouboru(line, filename)
        Next
        Cursor = Cursors.Default
        System.Diagnostics.Process.Start(filename)
    End Sub

#End Region

#Region " Events "

    ''' <summary>
    ''' The form's Name selects the help topic.
    ''' </summary>
    Private Sub FrmSledovaneSubjektySeznam_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles Me.HelpRequested
        Helper.ZobrazTema(Me, Name)
    End Sub

    ''' <summary>
    ''' Columns must exist before the data is bound, because automatic column generation is switched
    ''' off.
    ''' </summary>
    Private Sub FrmSledovaneSubjektySeznam_Load(sender As Object, e As EventArgs) Handles Me.Load
        InitGridHeader()
        NaplnSeznam()
    End Sub

    Private Sub BtnZavrit_Click(sender As Object, e As EventArgs)
        DialogResult = DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' OpenWebIsirFromCurrentCell returns True when it handled the click. Otherwise the
    ''' double-click opens the same detail dialog as the toolbar button.
    ''' </summary>
    Private Sub DgvSledovaneSubjekty_DoubleClick(sender As Object, e As EventArgs) Handles dgvSledovaneSubjekty.DoubleClick
        '' pokud je double-click na sloupci RČ, pak zobrazím detail v ISIR 
        If Not OpenWebIsirFromCurrentCell(Me.dgvSledovaneSubjekty) Then
            tsbDetail_Click(sender, e)
        End If
    End Sub

    ''' <summary>
    ''' With one row selected, the label shows its position. With several rows selected, it shows
    ''' how many are selected. Detail is enabled only when the current row has a bound subject.
    ''' </summary>
    Private Sub DgvSledovaneSubjekty_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSledovaneSubjekty.SelectionChanged
        lblPocet.Text = DejPoziciRadku(dgvSledovaneSubjekty, "")
        If dgvSledovaneSubjekty.SelectedRows.Count > 1 Then
            lblPocet.Text = DejPoctyRadku(dgvSledovaneSubjekty, "vybráno")
        End If

        tsbDetail.Enabled = False
        If dgvSledovaneSubjekty.CurrentRow IsNot Nothing Then
            Dim ss As SledovanySubjekt = CType(dgvSledovaneSubjekty.CurrentRow.DataBoundItem, SledovanySubjekt)
            tsbDetail.Enabled = ss IsNot Nothing
        End If
    End Sub

    ''' <summary>
    ''' Both state combos are toggled, because either may be the visible one. While any record is
    ''' wanted, the state filter is disabled.
    ''' </summary>
    Private Sub chkJakykolivZaznam_CheckedChanged(sender As Object, e As EventArgs) Handles chkJakykolivZaznam.CheckedChanged
        tscboStavKonkursu.Enabled = Not chkJakykolivZaznam.Checked
        tscboStavKonkursu1.Enabled = Not chkJakykolivZaznam.Checked
        NaplnSeznam()
    End Sub

    Private Sub tsbDetail_Click(sender As Object, e As EventArgs) Handles tsbDetail.Click
        ZobrazitDetail()
    End Sub

    Private Sub tsbOveritVybrane_Click(sender As Object, e As EventArgs) Handles tsbOveritVybrane.Click
        OveritVybrane()
    End Sub

    Private Sub tsbOveritVsechny_Click(sender As Object, e As EventArgs) Handles tsbOveritVsechny.Click
        OveritVsechny()
    End Sub

    ''' <summary>
    ''' The DataSource check suppresses the reload raised by the constructor's SelectedIndex
    ''' assignment, before Load has bound the grid.
    ''' </summary>
    Private Sub tscboStavKonkursu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscboStavKonkursu.SelectedIndexChanged
        If dgvSledovaneSubjekty.DataSource IsNot Nothing Then
            NaplnSeznam()
        End If
    End Sub

    Private Sub tscboStavKonkursu1_SelectedIndexChanged(sender As Object, e As EventArgs) Handles tscboStavKonkursu1.SelectedIndexChanged
        If dgvSledovaneSubjekty.DataSource IsNot Nothing Then
            NaplnSeznam()
        End If
    End Sub

    ''' <summary>
    ''' Builds the report from the whole bound list, in list order rather than the grid's sort or
    ''' selection, copied into a List(Of SledovanySubjekt).
    ''' </summary>
    Private Sub tsbTisk_Click(sender As Object, e As EventArgs) Handles tsbTisk.Click
        Dim Rpt As New frmReport

        With Rpt.rptViewer.LocalReport
            .DataSources.Clear()
            .Refresh()

            ' The resource name is the UI assembly's root namespace plus the .rdlc file name. If
            ' either changes, the report cannot be found.
            .ReportEmbeddedResource = "Syvafen.Fenix.IRE.UI" & ".rptSledovaneSubjekty.rdlc"
            Dim appList As SledovanySubjektList = CType(dgvSledovaneSubjekty.DataSource, Global.Syvafen.Fenix.IRE.Business.SledovanySubjektList)
            Dim lst As New List(Of SledovanySubjekt)
            For Each obj As SledovanySubjekt In appList
                lst.Add(obj)
            Next
            'jméno zdroje musí být stejné jako v reportu (označeno po ctrl+D v reporthead)
            Dim rds As New ReportDataSource("dstSledovaneSubjekty", lst)
            rds.Value = lst
            .DataSources.Add(rds)
            .Refresh()
        End With
        Rpt.rptViewer.RefreshReport()
        Rpt.ShowDialog()
    End Sub

    ''' <summary>
    ''' Deleting is enabled only while the list shows subjects without a subscriber.
    ''' </summary>
    Private Sub chkSubjBezPredplatitele_CheckedChanged(sender As Object, e As EventArgs) Handles chkSubjBezPredplatitele.CheckedChanged
        btnOdstranit.Enabled = chkSubjBezPredplatitele.Checked
        NaplnSeznam()
    End Sub

    ''' <summary>
    ''' Deletes each selected bound subject through DbVymaz(True), then reloads the list once at the
    ''' end rather than after each row. No is the default answer.
    ''' </summary>
    Private Sub btnOdstranit_Click(sender As Object, e As EventArgs) Handles btnOdstranit.Click
        ' Odstraní záznamy ze sledovaných subjektů.
        If dgvSledovaneSubjekty.SelectedRows.Count > 0 Then
            If (MsgBox("Opravdu chcete odstranit " & dgvSledovaneSubjekty.SelectedRows.Count.ToString() & " vybraných záznamů ze sledovaných subjektů?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, "Pozor")) = MsgBoxResult.Yes Then
                Dim ss As SledovanySubjekt
                For Each drw As DataGridViewRow In dgvSledovaneSubjekty.SelectedRows
                    ss = CType(drw.DataBoundItem, SledovanySubjekt)
                    If ss IsNot Nothing Then
                        ss.DbVymaz(True)
                    End If
                Next
                NaplnSeznam()
            End If
        Else
            MsgBox("Nejsou vybrány žádné záznamy k odstranění", MsgBoxStyle.Exclamation, "Upozornění")
        End If
    End Sub

    ''' <summary>
    ''' Sorting reorders the rows, so the colours are applied again to match each row's subject.
    ''' </summary>
    Private Sub dgvSledovaneSubjekty_Sorted(sender As Object, e As EventArgs) Handles dgvSledovaneSubjekty.Sorted
        ObarviStavy()
    End Sub

    Private Sub tsbToExcel_Click(sender As Object, e As EventArgs) Handles tsbToExcel.Click
        'Export do Excelu, s csv formát, oddělovací znak tab "  "
        VystupDoExceluCsv()

    End Sub

    ''' <summary>
    ''' On Enter, the text is searched first in column 0 (IČO) and then in column 1 (RČ). On a hit,
    ''' the box is cleared and the count label is updated. On a miss, the text is kept.
    ''' </summary>
    Private Sub txtHledatEksub_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHledatEksub.KeyDown
        If e.KeyCode = Keys.Enter Then
            ''pokud chce vyhledat na první sl. tj. IČ
            If NajdiVGriduAOznac(txtHledatEksub.Text, Me.dgvSledovaneSubjekty, 0, 3) Then
                txtHledatEksub.Text = ""
                Me.DgvSledovaneSubjekty_SelectionChanged(sender, e)

            Else
                ''pokud chce vyhledat na druhém sl tj. RČ
                If NajdiVGriduAOznac(txtHledatEksub.Text, Me.dgvSledovaneSubjekty, 1, 3) Then
                    txtHledatEksub.Text = ""
                    Me.DgvSledovaneSubjekty_SelectionChanged(sender, e)

                End If
            End If

        End If
    End Sub

    ''' <summary>
    ''' Each menu item's Click reuses the matching toolbar handler, so both toolbars run the same
    ''' code. MouseEnter and MouseLeave show and clear its tooltip text.
    ''' </summary>
    Private Sub tsbMnuDetail_Click(sender As Object, e As EventArgs) Handles tsbMnuDetail.Click
        tsbDetail_Click(sender, e)
    End Sub

    Private Sub tsbMnuDetail_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuDetail.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuDetail)
    End Sub

    Private Sub tsbMnuDetail_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuDetail.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuOveritVybrane_Click(sender As Object, e As EventArgs) Handles tsbMnuOveritVybrane.Click
        tsbOveritVybrane_Click(sender, e)
    End Sub

    Private Sub tsbMnuOveritVybrane_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuOveritVybrane.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuOveritVybrane)
    End Sub

    Private Sub tsbMnuOveritVybrane_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuOveritVybrane.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuOveritVsechny_Click(sender As Object, e As EventArgs) Handles tsbMnuOveritVsechny.Click
        tsbOveritVsechny_Click(sender, e)
    End Sub

    Private Sub tsbOveritVsechny_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuOveritVsechny.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuOveritVsechny)
    End Sub

    Private Sub tsbMnuOveritVsechny_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuOveritVsechny.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuToExcel_Click(sender As Object, e As EventArgs) Handles tsbMnuToExcel.Click
        tsbToExcel_Click(sender, e)
    End Sub

    Private Sub tsbMnuToExcel_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuToExcel.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuToExcel)
    End Sub

    Private Sub tsbMnuToExcel_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuToExcel.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub
    Private Sub tsbMnuTisk_Click(sender As Object, e As EventArgs) Handles tsbMnuTisk.Click
        tsbTisk_Click(sender, e)
    End Sub

    Private Sub tsbMnuTisk_MouseEnter(sender As Object, e As EventArgs) Handles tsbMnuTisk.MouseEnter
        ToolStripMenuBtn_SetToolTip(tsbMnuTisk)
    End Sub

    Private Sub tsbMnuTisk_MouseLeave(sender As Object, e As EventArgs) Handles tsbMnuTisk.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

#End Region

#Region "MenuStripBtns"
    ''' <summary>
    ''' Shows the item's ToolTipText over the form as a plain, non-balloon tip.
    ''' ToolStripMenuBtn_ReSetToolTip switches balloon mode back on and removes all tips when the
    ''' mouse leaves.
    ''' </summary>
    Private Sub ToolStripMenuBtn_SetToolTip(tsbMnuItem As ToolStripMenuItem)
        ToolTip.SetToolTip(Me.ToolStripMenuBtns, tsbMnuItem.ToolTipText)
        ToolTip.IsBalloon = False
        ToolTip.Show(tsbMnuItem.ToolTipText, Me)
    End Sub
    Private Sub ToolStripMenuBtn_ReSetToolTip()
        ToolTip.IsBalloon = True
        ToolTip.RemoveAll()
    End Sub
#End Region

End Class
