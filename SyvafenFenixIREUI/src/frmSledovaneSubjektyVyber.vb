Imports Syvafen.Fenix.IRE.Business

''' <summary>
''' Výběr ekonomických subjektů nebo dlužníků, kteří se přidají předplatiteli ke sledování. Nabízí jen
''' ty, které předplatitel ještě nesleduje; Přidat uloží vybrané jako sledované subjekty předplatitele.
''' </summary>
Public Class frmSledovaneSubjektyVyber
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set once in the constructor. Its Id goes into both list loads, and each subject built by
    ''' PridatVybrane is passed to its DbPridatSledovanySubjekt.
    ''' </summary>
    Private ReadOnly _predplatitel As PredplatitelNotifikaci
    ''' <summary>
    ''' DropDownList lets the user pick only the two enum items added in the constructor, so
    ''' TypSubjektu can cast SelectedItem straight to the enum.
    ''' </summary>
    Friend WithEvents cboTypSubjektu As New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList, .Dock = DockStyle.Top}
    ''' <summary>
    ''' AutoGenerateColumns is off, so only the columns added on a type change show; PridatVybrane
    ''' reads each selected row's DataBoundItem.
    ''' </summary>
    Friend WithEvents dgvSubjekty As New DataGridView With {.Dock = DockStyle.Fill, .ReadOnly = True, .AllowUserToAddRows = False, .AutoGenerateColumns = False,
                                                           .SelectionMode = DataGridViewSelectionMode.FullRowSelect, .MultiSelect = True, .RowHeadersVisible = False}
    Friend WithEvents btnPridat As New Button With {.Text = "Přidat vybrané", .Dock = DockStyle.Right, .Width = 120}
    ''' <summary>
    ''' DialogResult Cancel closes a modal form with no click handler; btnPridat sets DialogResult
    ''' itself, after its checks.
    ''' </summary>
    Friend WithEvents btnZavrit As New Button With {.Text = "Zavřít", .Dock = DockStyle.Right, .Width = 90, .DialogResult = DialogResult.Cancel}
    Friend lblPocet As New Label With {.Dock = DockStyle.Fill, .TextAlign = ContentAlignment.MiddleLeft}

    ''' <summary>
    ''' WithEvents fields are hooked before this body runs, so setting SelectedIndex at the end
    ''' already raises cboTypSubjektu_SelectedIndexChanged and fills the grid for Plátce_poh, the
    ''' first item.
    ''' </summary>
    Public Sub New(ByVal predplatitel As PredplatitelNotifikaci)
        _predplatitel = predplatitel
        Me.Text = "Výběr sledovaných subjektů pro předplatitele <" & predplatitel.Nazev & ">"
        Me.Size = New Size(700, 480)
        Me.StartPosition = FormStartPosition.CenterParent
        Dim pnlTlacitka As New Panel With {.Dock = DockStyle.Bottom, .Height = 30}
        pnlTlacitka.Controls.AddRange(New Control() {lblPocet, btnPridat, btnZavrit})
        ' Docking runs from the last control in the collection to the first, so the grid, added
        ' first, fills what the top combo and bottom panel leave; the label likewise fills the
        ' panel left of the buttons.
        Me.Controls.AddRange(New Control() {dgvSubjekty, cboTypSubjektu, pnlTlacitka})
        Me.CancelButton = btnZavrit
        cboTypSubjektu.Items.AddRange(New Object() {SledovanySubjekt.ETypExtSubjektu.Plátce_poh, SledovanySubjekt.ETypExtSubjektu.Ek_subjekt})
        cboTypSubjektu.SelectedIndex = 0
    End Sub

    Public ReadOnly Property TypSubjektu As SledovanySubjekt.ETypExtSubjektu
        Get
            Return CType(cboTypSubjektu.SelectedItem, SledovanySubjekt.ETypExtSubjektu)
        End Get
    End Property

    Private Sub cboTypSubjektu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboTypSubjektu.SelectedIndexChanged
        Cursor = Cursors.WaitCursor
        ' Reset first, so columns bound to the other type's properties don't stay when the list
        ' changes.
        dgvSubjekty.Columns.Clear()
        dgvSubjekty.DataSource = Nothing
        If TypSubjektu = SledovanySubjekt.ETypExtSubjektu.Ek_subjekt Then
            UiTools.PridejSloupec(dgvSubjekty, "Název", "Nazev", 300, DataGridViewContentAlignment.MiddleLeft)
            UiTools.PridejSloupec(dgvSubjekty, "IČO", "Ico", 90, DataGridViewContentAlignment.MiddleLeft)
            UiTools.PridejSloupec(dgvSubjekty, "Osoba", "TypOsobyStr", 90, DataGridViewContentAlignment.MiddleLeft)
            dgvSubjekty.DataSource = EksubFxList.DejSeznamEksubFx(EksubFx.EFiltrTypOsoby._Všechny, EksubFx.EFiltrStav._Všechny, EksubFx.EFiltrPlatceDPH._Všichni,
                                                                  StavKonkursu.EStavIsirFiltr._Všichni_, False, _predplatitel.Id)
        Else
            UiTools.PridejSloupec(dgvSubjekty, "Název", "Nazev", 300, DataGridViewContentAlignment.MiddleLeft)
            UiTools.PridejSloupec(dgvSubjekty, "Číslo", "Cislo", 90, DataGridViewContentAlignment.MiddleLeft)
            UiTools.PridejSloupec(dgvSubjekty, "Narozen(a)", "DatumNarozeni", 90, DataGridViewContentAlignment.MiddleLeft)
            dgvSubjekty.DataSource = DluznikList.DejSeznamDluzniku(Dluznik.ETypDluznika._Všechny, Dluznik.EFiltrStav._Všechny,
                                                                   StavKonkursu.EStavIsirFiltr._Všichni_, False, _predplatitel.Id)
        End If
        ' Refreshed here as well as on SelectionChanged, because rebinding changes the total row
        ' count.
        lblPocet.Text = UiTools.DejPoctyRadku(dgvSubjekty, "vybráno")
        Cursor = Cursors.Default
    End Sub

    Private Sub dgvSubjekty_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSubjekty.SelectionChanged
        lblPocet.Text = UiTools.DejPoctyRadku(dgvSubjekty, "vybráno")
    End Sub

    ''' <summary>
    ''' Přidá vybrané řádky předplatiteli (existující sledovaný subjekt se sjednotí) a vrátí jejich počet.
    ''' </summary>
    Public Function PridatVybrane() As Integer
        Dim pocet As Integer = 0
        ' The grid is rebound on each type change, so the bound items match the branch chosen by
        ' TypSubjektu. pocet counts every row passed on, whatever DbPridatSledovanySubjekt does
        ' with it.
        For Each dgvRow As DataGridViewRow In dgvSubjekty.SelectedRows
            Dim subj As SledovanySubjekt
            If TypSubjektu = SledovanySubjekt.ETypExtSubjektu.Ek_subjekt Then
                Dim eksub As EksubFx = CType(dgvRow.DataBoundItem, EksubFx)
                ' TypOsoby "F" stores Prijmeni and the birth date, any other type Nazev and
                ' Nothing. Casting to Nullable(Of Date) makes If yield a nullable, so Nothing
                ' stays Nothing instead of becoming Date's default value.
                subj = New SledovanySubjekt(eksub.Id, eksub.Ico, eksub.RcProIsir, If(eksub.TypOsoby = "F", eksub.Prijmeni, eksub.Nazev), eksub.Jmeno,
                                            SledovanySubjekt.ETypExtSubjektu.Ek_subjekt, If(eksub.TypOsoby = "F", CType(eksub.DatumNarozeni, Nullable(Of Date)), Nothing))
            Else
                subj = New SledovanySubjekt(CType(dgvRow.DataBoundItem, Dluznik))
            End If
            _predplatitel.DbPridatSledovanySubjekt(subj)
            pocet += 1
        Next
        Return pocet
    End Function

    Private Sub btnPridat_Click(sender As Object, e As EventArgs) Handles btnPridat.Click
        ' An empty selection keeps the form open with no DialogResult set.
        If dgvSubjekty.SelectedRows.Count = 0 Then
            MsgBox("Nejsou vybrány žádné subjekty", vbInformation, "Upozornění")
            Exit Sub
        End If
        Cursor = Cursors.WaitCursor
        PridatVybrane()
        Cursor = Cursors.Default
        ' OK closes a modal form; the caller gets it only after PridatVybrane ran over a non-empty
        ' selection.
        Me.DialogResult = DialogResult.OK
    End Sub
End Class
