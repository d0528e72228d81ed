' Lists economic subjects in a grid filtered by four enum-valued combo boxes and a checkbox. From
' the list the user can open a subject's detail, check one subject or a batch of selected subjects
' in ISIR, check a subject's VAT payer status, and export the list to a tab-separated file. There
' are two parallel sets of filter combos and buttons: a toolbar set and a menu-button set whose
' names end in 1. The constructor fills and shows one set according to
' Nastaveni.Globalni.NamedPipesCmdStart, and NaplnSeznam reads its filters from that same set. On
' load the columns are built before the first data load, and every reload recolours the rows and
' refreshes the row-count label.
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.IRE.UI

Public Class FrmEkSubjektySeznam


#Region " Members "

    ''' <summary>
    ''' These are grid column indices used by the Enter search. NastavitHlavicku adds Id at 0, IČO
    ''' at 1 and Název at 2, so reordering those PridejSloupec calls means these values must change
    ''' too.
    ''' </summary>
    Private Const ColumnIdxIC As Integer = 1
    Private Const ColumnIdxNazev As Integer = 2

#End Region

#Region " Constructors Destructors "

    Public Sub New()

        ' Tato metoda je vyžadována Návrhářem formulářů Windows.
        InitializeComponent()

        ' Nastavení viditelnosti toolbaru
        ' ______________________________________________________________________________

        If Nastaveni.Globalni.NamedPipesCmdStart Then
            ' In the menu-button variant, each combo is bound to the values of its filter enum.
            ' Setting SelectedIndex raises SelectedIndexChanged, which does nothing yet because
            ' cboFiltr1_SelectedIndexChanged returns while the grid has no DataSource.
            tscboTypSubjektu1.ComboBox.DataSource = System.Enum.GetValues(GetType(EksubFx.EFiltrTypOsoby))
            tscboTypSubjektu1.SelectedIndex = 0

            tscboStavSubjektu1.ComboBox.DataSource = System.Enum.GetValues(GetType(EksubFx.EFiltrStav))
            ' Index 1 selects the second EFiltrStav value as the initial state filter, while the
            ' other combos start at their first value.
            tscboStavSubjektu1.SelectedIndex = 1

            tscboPlatceDPH1.ComboBox.DataSource = System.Enum.GetValues(GetType(EksubFx.EFiltrPlatceDPH))
            tscboPlatceDPH1.SelectedIndex = 0

            tscboStavIsir1.ComboBox.DataSource = System.Enum.GetValues(GetType(StavKonkursu.EStavIsirFiltr))
            tscboStavIsir1.SelectedIndex = 0

            ' Only the menu-button strip is shown in this mode and the toolbar combos stay
            ' unbound, so any code reading filters must branch on the same NamedPipesCmdStart
            ' flag.
            tspToolbar.Visible = False
            ToolStripMenuBtns.Visible = True
        Else
            ' The toolbar variant uses the same bindings and initial indices as the menu-button
            ' branch above.
            tscboTypSubjektu.ComboBox.DataSource = System.Enum.GetValues(GetType(EksubFx.EFiltrTypOsoby))
            tscboTypSubjektu.SelectedIndex = 0

            tscboStavSubjektu.ComboBox.DataSource = System.Enum.GetValues(GetType(EksubFx.EFiltrStav))
            tscboStavSubjektu.SelectedIndex = 1

            tscboPlatceDPH.ComboBox.DataSource = System.Enum.GetValues(GetType(EksubFx.EFiltrPlatceDPH))
            tscboPlatceDPH.SelectedIndex = 0

            tscboStavIsir.ComboBox.DataSource = System.Enum.GetValues(GetType(StavKonkursu.EStavIsirFiltr))
            tscboStavIsir.SelectedIndex = 0

            tspToolbar.Visible = True
            ToolStripMenuBtns.Visible = False
        End If

    End Sub

#End Region

#Region " Methods "

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Naplní potřebné ovládací prvky v seznamu informacemi 
    ''' o ekonomických subjektech
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub NaplnSeznam()

        ' The branch here must mirror the one in the constructor, because only the combo set bound
        ' there holds enum values to read.
        Me.Cursor = Cursors.WaitCursor

        If Nastaveni.Globalni.NamedPipesCmdStart Then
            ' Both branches pass the checkbox state after the four enum filters and a literal 0 as
            ' the last argument.
            dgvEksuby.SetDataSourceKeepSortOrder(
                    EksubFxList.DejSeznamEksubFx(CType(tscboTypSubjektu1.SelectedItem, EksubFx.EFiltrTypOsoby),
                                                 CType(tscboStavSubjektu1.SelectedItem, EksubFx.EFiltrStav),
                                                 CType(tscboPlatceDPH1.SelectedItem, EksubFx.EFiltrPlatceDPH),
                                                 CType(tscboStavIsir1.SelectedItem, StavKonkursu.EStavIsirFiltr),
                                                 chkJakykolivZaznam.Checked,
                                                 0)
            )
        Else
            dgvEksuby.SetDataSourceKeepSortOrder(
                    EksubFxList.DejSeznamEksubFx(CType(tscboTypSubjektu.SelectedItem, EksubFx.EFiltrTypOsoby),
                                                 CType(tscboStavSubjektu.SelectedItem, EksubFx.EFiltrStav),
                                                 CType(tscboPlatceDPH.SelectedItem, EksubFx.EFiltrPlatceDPH),
                                                 CType(tscboStavIsir.SelectedItem, StavKonkursu.EStavIsirFiltr),
                                                 chkJakykolivZaznam.Checked,
                                                 0)
            )
        End If
        ' Colours are reapplied after each binding so they match the newly loaded rows. The
        ' SelectionChanged handler is then called directly with Nothing, which it ignores, to
        ' refresh the position label.
        ObarviStavy()
        dgvEksuby_SelectionChanged(Nothing, Nothing)

        Me.Cursor = Cursors.Default
    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Nastaví potřebné vlastnosti datagridu pro zobrazení seznamu ekonomických subjektů
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub NastavitHlavicku()

        ' This must run before NaplnSeznam. AutoGenerateColumns is off, so only the columns added
        ' here appear, each bound through the property name in its third argument.
        Me.Cursor = Cursors.WaitCursor

        ' Nastavení hlavičky DataGridu
        With dgvEksuby
            ' Hlavička dG zapnutá, ale bez označení aktuálního řádku 
            ' (klasicky je v něm troujúhleníček,">"

            .AutoGenerateColumns = False
            .RowHeadersVisible = False

            ' Odstraňení aktuálního obsahu mřížky
            ' (Sloupce se musí vyčistit, jinak se hlásích chyba, že dG, už má DataSource.
            ' Data jsou také nutná do dG napojit až po načtení sloupců,
            ' jinak se v mřížce nezobrazí
            .Columns.Clear()

            ' Id takes index 0, which puts IČO and Název at the indices held in ColumnIdxIC and
            ' ColumnIdxNazev. It is the only column added with False as the last argument.
            UiTools.PridejSloupec(dgvEksuby, "Id", "Id", 60, DataGridViewContentAlignment.MiddleCenter, Nothing, False)
            UiTools.PridejSloupec(dgvEksuby, "IČO", "Ico", 80, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvEksuby, "Název", "Nazev", 370, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvEksuby, "Typ", "TypOsobyStr", 70, DataGridViewContentAlignment.MiddleCenter, "Typ subjektu", True)
            UiTools.PridejSloupec(dgvEksuby, "Pl. DPH", "PlatceDPHstr", 70, DataGridViewContentAlignment.MiddleCenter, "Plátce DPH", True)
            UiTools.PridejSloupec(dgvEksuby, "Stav v ISIR", "StavKonkursuStr", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvEksuby, "Ověřeno", "StavKonkursuOdStr", 100, DataGridViewContentAlignment.MiddleCenter, "Datum posledního ověření v ISIR", True)

            ' Povolit upravovat šířku sloupců
            .AllowUserToResizeColumns = True
            ' None keeps the fixed widths given above, so automatic sizing does not override
            ' widths the user sets.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
        End With

        Me.Cursor = Cursors.Default

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Nechá ověřit konkrétní subjekt v ISIR
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub OveritVIsir()

        ' Nothing happens without a current row, for example when the filtered list is empty.
        If dgvEksuby.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' Z grid řádku získat objekt subjektu FX
        ' __________________________________________
        Dim subjekt As EksubFx = dgvEksuby.CurrentRow.DataBoundItem

        ' Spustit ověření subjektu v ISIR
        ' _________________________________________
        Dim frm As New FrmStavSubjektuISIR(subjekt)
        ' The dialog is modal, so the reload below runs only after the user closes it.
        frm.ShowDialog(Me)

        ' Po ověření subjektu načíst znovu jeho stav v Fx
        ' _______________________________________________

        Me.Cursor = Cursors.WaitCursor
        ' The form is repainted before the reload so the area under the closed dialog is redrawn
        ' while the wait cursor shows.
        Me.Refresh()

        ' Vyvolat zpětně fyzické načtení ekonomického subjektu z fx
        subjekt.NaplnSeDleId(subjekt.Id, False)
        ' NaplnSeDleId reloads the same object that is bound to the current row, so the repaint
        ' shows its new values without rebinding the list. Row colours are not recomputed here.
        Me.Refresh()
        Me.Cursor = Cursors.Default

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Nechá ověřit konkrétní subjekt plátce DPH
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub OveritCrpDph()

        If dgvEksuby.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' Z grid řádku získat objekt subjektu FX
        ' __________________________________________
        Dim subjekt As EksubFx = dgvEksuby.CurrentRow.DataBoundItem

        ' Spustit ověření plátce DPH
        ' _________________________________________
        Dim frm As New frmStavSubjektuCrpDph(subjekt)
        ' Unlike OveritVIsir, the subject is not reloaded after this dialog closes.
        frm.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Checks each subject in rows one by one on the UI thread and reports progress in lblInfo and
    ''' pgbPrubeh. Rows with no bound item or a recent check are skipped but still counted. An empty
    ''' collection skips the loop, so the progress division never sees a zero count.
    ''' </summary>
    Private Sub OveritSubjektyRows(ByVal rows As ICollection)

        ' This is a one-based position over all rows, skipped ones included, so the label can read
        ' (3/8) even when rows 1 and 2 were skipped.
        Dim dlouhe_poradi As Integer = 1
        Dim pocet_zaznamu As Integer = rows.Count
        ' This counts only subjects actually checked since the last pause.
        Dim pocet_zpracovanych_v_davce As Integer = 0

        For Each radek As DataGridViewRow In rows

            Dim subjekt As EksubFx = radek.DataBoundItem

            ' DateDiff gives the hours from the last check to now. With WsBatchExclude = 24, a
            ' subject checked 5 hours ago gives 5 < 24 and is skipped, while one checked 30 hours
            ' ago is checked again.
            If subjekt IsNot Nothing AndAlso
                Not (DateDiff(DateInterval.Hour, subjekt.DejPosledniDatumOvereni(), Now) _
                < Nastaveni.Globalni.WsBatchExclude) Then

                lblInfo.Text = String.Format("Zpracovává se: ({0}/{1}) {2}",
                                             dlouhe_poradi.ToString,
                                             pocet_zaznamu.ToString,
                                             subjekt.Nazev)

                ' After the ISIR check the subject is reloaded, so the bound object holds the
                ' stored result when the grid repaints.
                subjekt.OveritVIsir()
                subjekt.NaplnSeDleId(subjekt.Id, False)

                ' Zvýšení čítače prvků v davce
                pocet_zpracovanych_v_davce += 1
                ' After every WsBatchSize checked subjects the loop pauses WsBatchPause seconds,
                ' converted to milliseconds. With size 10 and pause 5 it sleeps 5000 ms after the
                ' 10th, 20th and so on, and the sleep blocks the form's thread.
                If pocet_zpracovanych_v_davce >= Nastaveni.Globalni.WsBatchSize Then
                    ' Čítač vynulovat
                    pocet_zpracovanych_v_davce = 0
                    System.Threading.Thread.Sleep(Nastaveni.Globalni.WsBatchPause * 1000)
                End If

                ' A manual repaint is needed because the loop runs on the UI thread without
                ' processing messages in between, so the label would not update otherwise.
                Me.Refresh()
            End If

            ' This scales the position to the bar's range. With Maximum 100 and position 3 of 8
            ' the value is 37.5, which CInt rounds to 38, and the last row gives exactly Maximum.
            pgbPrubeh.Value = CInt(pgbPrubeh.Maximum * dlouhe_poradi / pocet_zaznamu)

            dlouhe_poradi += 1
        Next

    End Sub

    ''' <summary>
    ''' Runs a batch ISIR check over the selected rows after up to two confirmations, then reloads
    ''' the whole list so values and colours reflect the results.
    ''' </summary>
    Private Sub OveritIsirDavkove()

        Dim pocet_vybranych As Integer = dgvEksuby.SelectedRows.Count

        ' Above WsBatchSize the user gets an extra warning whose default button is No. Answering
        ' No ends the method before the regular confirmation.
        If pocet_vybranych > Nastaveni.Globalni.WsBatchSize Then
            If MsgBox("Z důvodu možného přetížení webové služby ISIR " &
                      "není doporučeno ověřovat více než  " & Nastaveni.Globalni.WsBatchSize.ToString &
                      " subjektů najednou!" & vbCrLf &
                      "Opravdu chcete nyní ověřit " & pocet_vybranych.ToString & " subjektů?",
                      MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo Or MsgBoxStyle.Critical,
                      "Pozor") = MsgBoxResult.No Then
                Exit Sub
            End If
        End If

        ' This check comes after the warning. With nothing selected the count cannot exceed a
        ' non-negative WsBatchSize, so the method just ends here.
        If pocet_vybranych <= 0 Then Exit Sub

        If MsgBox("Chcete spustit dávkové ověření vybraných subjektů (" & pocet_vybranych.ToString & ") v ISIR?",
                  MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2 Or MsgBoxStyle.YesNo,
                  "Pozor") = MsgBoxResult.Yes Then

            Me.Cursor = Cursors.WaitCursor

            'ověřit subjekty jak jsou zobrazeny v seznamu
            lblInfo.Visible = True
            ' lblInfo is made visible before processing and is only cleared afterwards, not
            ' hidden.
            OveritSubjektyRows(dgvEksuby.SelectedRows)
            lblInfo.Text = ""
            pgbPrubeh.Value = 0
            Me.Refresh()

            ' přenačtení seznamu
            NaplnSeznam()
            Me.Cursor = Cursors.Default
        End If

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Zobrazí formulář s detailem záznamu
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub ZobrazDetail()

        ' Opens the modal detail form for the current row's subject. The list is not reloaded
        ' after the form closes.
        If dgvEksuby.CurrentRow Is Nothing Then
            Exit Sub
        End If

        ' The wait cursor covers building the detail form and is restored only once the modal
        ' dialog closes.
        Me.Cursor = Cursors.WaitCursor

        Dim subjekt As EksubFx = dgvEksuby.CurrentRow.DataBoundItem

        Dim frm As New FrmEkSubDetail(subjekt)
        frm.ShowDialog(Me)

        Me.Cursor = Cursors.Default

    End Sub


    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Nastaví barvu buněk dle status konkursu
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub ObarviStavy()
        ' Only rows whose StavKonkursu is greater than 0 get the colour from
        ' StavKonkursu.DejBarvuPozadiStavu; other rows are left unchanged.
        For Each radek As DataGridViewRow In dgvEksuby.Rows
            If (CType(radek.DataBoundItem, EksubFx)).StavKonkursu > 0 Then
                radek.DefaultCellStyle.BackColor = StavKonkursu.DejBarvuPozadiStavu(
                        CType(radek.DataBoundItem, EksubFx).StavKonkursu)
            End If

        Next
        Me.Refresh()
    End Sub


#End Region

#Region " Events "

    Private Sub frmEkSubjektySeznam_HelpRequested(
            ByVal sender As Object, ByVal hlpevent As HelpEventArgs) Handles Me.HelpRequested
        ' F1 opens the help topic for this list.
        Helper.ZobrazTema(Me, "EkSubjektySeznam.htm")
    End Sub

    ''' <summary>
    ''' Columns must exist before the first NaplnSeznam. Once data is bound, the DataSource guard in
    ''' the combo handlers no longer blocks, so later filter changes reload the list.
    ''' </summary>
    Private Sub frmEkSubjektySeznam_Load(
            ByVal sender As System.Object,
            ByVal e As System.EventArgs) Handles MyBase.Load

        ' Nastavit hlavičku seznamu
        NastavitHlavicku()

        ' Defaultně se naplní seznam subjektů
        NaplnSeznam()

        ' vyvolat ručně spuštění aktualizace neaktivbního, protože ve windows 7 nechodí
        ' přepínání tlačítek, pokud kurzor myši netrí na objekt
        dgvEksuby_SelectionChanged(sender, e)

    End Sub

    Private Sub dgvEksuby_DoubleClick(
            ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvEksuby.DoubleClick
        ' Double-click and both Detail buttons all lead to ZobrazDetail.
        ZobrazDetail()
    End Sub

    ''' <summary>
    ''' This handler ignores sender and e, so NaplnSeznam, load and the search call it directly to
    ''' refresh lblPocet.
    ''' </summary>
    Private Sub dgvEksuby_SelectionChanged(
            ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvEksuby.SelectionChanged

        ' Informace o počtu záznamů v gridu a orientaci mezi počtamy
        lblPocet.Text = UiTools.DejPoziciRadku(dgvEksuby, "")

        ' With more than one selected row, the position text is replaced by row counts labelled as
        ' selected.
        If dgvEksuby.SelectedRows.Count > 1 Then
            lblPocet.Text = UiTools.DejPoctyRadku(dgvEksuby, "vybráno")
        End If

    End Sub

    ''' -----------------------------------------------------------------------------
    ''' <summary>
    ''' Vyhledání obsahu v gridu přes text box a nalezení prvku
    ''' </summary>
    ''' -----------------------------------------------------------------------------
    Private Sub txtHledatEksub_KeyDown(
            ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtHledatEksub.KeyDown

        ' Nalezení v gridu a předat focus na grid subjektů
        If e.KeyCode = Keys.Enter Then
            ' Searches the IČO and Název columns by their indices. The box is cleared only when a
            ' match is found, so unmatched text stays for editing.
            If UiTools.NajdiVGriduAOznac(txtHledatEksub.Text, _
                    dgvEksuby, _
                    ColumnIdxIC, _
                    ColumnIdxNazev) = True Then

                txtHledatEksub.Text = ""

                ' vyvolat ručně spuštění aktualizace neaktivbního, protože ve windows 7 nechodí
                ' přepínání tlačítek, pokud kurzor myši netrí na objekt
                dgvEksuby_SelectionChanged(sender, e)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Enter in a toolbar filter combo is turned into Tab so focus moves to the next control. Other
    ''' keys pass through unchanged.
    ''' </summary>
    Private Sub tscbo_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
      Handles tscboStavSubjektu.KeyPress, tscboPlatceDPH.KeyPress, tscboStavIsir.KeyPress, tscboTypSubjektu.KeyPress

        Select Case e.KeyChar()
            Case ControlChars.Cr
                SendKeys.Send("{TAB}")
            Case Else
        End Select

    End Sub

    Private Sub cboFiltr_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles tscboStavSubjektu.SelectedIndexChanged, tscboPlatceDPH.SelectedIndexChanged, _
        tscboStavIsir.SelectedIndexChanged, tscboTypSubjektu.SelectedIndexChanged

        ' Skips the reload while the grid has no data source, which covers the SelectedIndex
        ' assignments made in the constructor before load binds the grid.
        If dgvEksuby.DataSource Is Nothing Then Exit Sub
        NaplnSeznam()

    End Sub

    ''' <summary>
    ''' Gives the menu-button combos the same Enter-to-Tab behaviour.
    ''' </summary>
    Private Sub tscbo1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) _
      Handles tscboStavSubjektu1.KeyPress, tscboPlatceDPH1.KeyPress, tscboStavIsir1.KeyPress, tscboTypSubjektu1.KeyPress

        Select Case e.KeyChar()
            Case ControlChars.Cr
                SendKeys.Send("{TAB}")
            Case Else
        End Select

    End Sub

    Private Sub cboFiltr1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) _
      Handles tscboStavSubjektu1.SelectedIndexChanged, tscboPlatceDPH1.SelectedIndexChanged, _
        tscboStavIsir1.SelectedIndexChanged, tscboTypSubjektu1.SelectedIndexChanged

        ' Uses the same guard and reload as cboFiltr_SelectedIndexChanged, for the menu-button
        ' combos.
        If dgvEksuby.DataSource Is Nothing Then Exit Sub
        NaplnSeznam()

    End Sub

    Private Sub chkJakykolivZaznam_CheckedChanged(sender As Object, e As EventArgs) _
      Handles chkJakykolivZaznam.CheckedChanged

        ' Ošetřit zakázání/povolení výběru stavu v subjektu
        tscboStavIsir.Enabled = (Not chkJakykolivZaznam.Checked)
        ' Both ISIR state combos are toggled whichever set is visible. The reload below has no
        ' DataSource guard, unlike the combo handlers.
        tscboStavIsir1.Enabled = (Not chkJakykolivZaznam.Checked)

        ' vyvolat přenačtení
        NaplnSeznam()
    End Sub

#Region " ToolStripStripBtns - EventHandlers "

    ''' <summary>
    ''' Each toolbar button delegates to one form method, which the menu buttons reach through these
    ''' same handlers.
    ''' </summary>
    Private Sub tsbDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbDetail.Click
        ZobrazDetail()
    End Sub

    Private Sub tsbOveritIsir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles tsbOveritIsir.Click

        OveritVIsir()

    End Sub

    Private Sub tsbOveritDavkove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
          Handles tsbOveritDavkove.Click

        OveritIsirDavkove()

    End Sub

    Private Sub tsbOveritCrpDph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbOveritCrpDph.Click

        OveritCrpDph()

    End Sub

    ''' <summary>
    ''' Sorting reorders the bound rows, so colours are reapplied to match each row's data item.
    ''' </summary>
    Private Sub dgvEksuby_Sorted(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvEksuby.Sorted
        ' doplním obarvení řádků
        ObarviStavy()
    End Sub

    Private Sub tsbToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbToExcel.Click

        ' Writes a tab-separated text file with a title line, a header line and one line per grid
        ' row in displayed order. It then opens the file with the program associated with its
        ' name.
        Dim sep As String = vbTab
        Dim soubor As String = IoTools.DejNazevSouboruProVystupDoExcelu("_Ekonomicke_subjekty", "")
        ' The six header fields match the six values written per row; the Id column is not
        ' exported.
        Dim titulky As String = "IČO" & sep & "Název" & sep & "Typ" & sep & "Pl.DPH" & sep & "Stav ISIR" & sep & "Ověřeno"

        ' popisek
        ' ___________________________________
        IoTools.ZapisRadekSouboru("Ekonomické subjekty", soubor)
        IoTools.ZapisRadekSouboru(titulky, soubor)

        ' vyvolat data
        ' ___________________________________
        Me.Cursor = Cursors.WaitCursor

        For Each radek As DataGridViewRow In dgvEksuby.Rows
            Dim subjekt As EksubFx = CType(radek.DataBoundItem, EksubFx)
            ' Values come from the bound EksubFx properties rather than the cell texts, and each
            ' line begins with a space before the IČO.
            IoTools.ZapisRadekSouboru(" " & subjekt.Ico & sep _
                            & subjekt.Nazev & sep _
                            & subjekt.TypOsobyStr & sep _
                            & subjekt.PlatceDphStr & sep _
                            & subjekt.StavKonkursuStr & sep _
                            & subjekt.StavKonkursuOdStr, _
                   soubor)
        Next

        Me.Cursor = Cursors.Default

        ' zobrazit
        ' ______________________________
        Process.Start(soubor)

    End Sub

#End Region

#Region " ToolStripBtnsMenu - EventHandlers "

    ''' <summary>
    ''' Menu-button Click handlers forward to the matching toolbar handlers with the same arguments,
    ''' so the behaviour lives in one place. Their MouseEnter and MouseLeave handlers show and clear
    ''' the item's tooltip.
    ''' </summary>
    Private Sub tsbMnuDetail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuDetail.Click
        tsbDetail_Click(sender, e)
    End Sub

    Private Sub tsbMnuDetail_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuDetail.MouseEnter
        ToolStripMenuBtn_SetToolTip(Me.tsbMnuDetail)
    End Sub

    Private Sub tsbMnuDetail_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuDetail.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuOveritIsir_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuOveritIsir.Click
        tsbOveritIsir_Click(sender, e)
    End Sub

    Private Sub tsbMnuOveritIsir_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuOveritIsir.MouseEnter
        ToolStripMenuBtn_SetToolTip(Me.tsbMnuOveritIsir)
    End Sub

    Private Sub tsbMnuOveritIsir_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuOveritIsir.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuOveritDavkove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbMnuOveritDavkove.Click
        tsbOveritDavkove_Click(sender, e)
    End Sub

    Private Sub tsbMnuOveritDavkove_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbMnuOveritDavkove.MouseEnter
        ToolStripMenuBtn_SetToolTip(Me.tsbMnuOveritDavkove)
    End Sub

    Private Sub tsbMnuOveritDavkove_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
        Handles tsbMnuOveritDavkove.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuOveritCrpDph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuOveritCrpDph.Click
        tsbOveritCrpDph_Click(sender, e)
    End Sub

    Private Sub tsbMnuOveritCrpDph_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuOveritCrpDph.MouseEnter
        ToolStripMenuBtn_SetToolTip(Me.tsbMnuOveritCrpDph)
    End Sub

    Private Sub tsbMnuOveritCrpDph_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuOveritCrpDph.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

    Private Sub tsbMnuToExcel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuToExcel.Click
        tsbToExcel_Click(sender, e)
    End Sub

    Private Sub tsbMnuToExcel_MouseEnter(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuToExcel.MouseEnter
        ToolStripMenuBtn_SetToolTip(Me.tsbMnuToExcel)
    End Sub

    Private Sub tsbMnuToExcel_MouseLeave(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles tsbMnuToExcel.MouseLeave
        ToolStripMenuBtn_ReSetToolTip()
    End Sub

#End Region

#End Region

#Region " Helpers "

    ''' <summary>
    ''' Shows the item's ToolTipText through the form's ToolTip component. The text is set on the
    ''' ToolStripMenuBtns strip and shown at once over the form in plain, non-balloon style.
    ''' </summary>
    Private Sub ToolStripMenuBtn_SetToolTip(ByVal tsbMnuItem As ToolStripMenuItem)
        ToolTip.SetToolTip(ToolStripMenuBtns, tsbMnuItem.ToolTipText)
        ToolTip.IsBalloon = False
        ToolTip.Show(tsbMnuItem.ToolTipText, Me)
    End Sub

    ''' <summary>
    ''' Restores balloon style and removes every text from the ToolTip component, including any set
    ''' for other controls.
    ''' </summary>
    Private Sub ToolStripMenuBtn_ReSetToolTip()
        ToolTip.IsBalloon = True
        ToolTip.RemoveAll()
    End Sub

#End Region

End Class
