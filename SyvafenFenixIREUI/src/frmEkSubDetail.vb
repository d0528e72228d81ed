''' <summary>
''' Displays one economic subject read-only: the constructor copies its scalar properties into text
''' boxes and binds its address, bank account and contact-person lists to three grids, whose columns
''' NastavHlavicky then sets. The subject kept in _ekSub is shared by all handlers, which open
''' verification and status dialogs for it. After the ISIR dialog closes, the subject is reloaded by
''' Id so the status box and its colour show the new state. The wait cursor set during construction
''' is cleared by the Activated handler.
''' </summary>
Public Class FrmEkSubDetail

    ''' <summary>
    ''' Assigned only in the constructor and may be Nothing; every handler that uses it checks for
    ''' Nothing first and does nothing in that case.
    ''' </summary>
    Private _ekSub As Business.EksubFx

    Public Sub New(ByVal ekSub As Business.EksubFx)

        InitializeComponent()

        Me.StartPosition = FormStartPosition.CenterParent
        ' Stays until the Activated handler resets it, so it covers the time spent filling the
        ' boxes and grids.
        Me.Cursor = Cursors.WaitCursor

        _ekSub = ekSub

        ' A Nothing subject leaves every box and grid empty and skips column setup and colouring.
        If _ekSub Is Nothing = False Then
            With _ekSub
                Me.Text = "Ekonomický subjekt - " & ekSub.Nazev
                Me.txtId.Text = .Id.ToString
                Me.txtIc.Text = .Ico
                Me.txtDic.Text = .Dic
                Me.txtPlatce.Text = .PlatceDphStr
                Me.txtTypOs.Text = .TypOsobyStr
                Me.txtNazev.Text = .Nazev
                Me.txtDoplNazev.Text = .DoplnujiciNazev
                Me.txtTelefon.Text = .Telefon
                Me.txtFax.Text = .Fax
                Me.txtEmail.Text = .Email
                Me.txtWww.Text = .Www
                Me.txtPoznamka.Text = .Poznamka
                Me.txtIDDS.Text = .IdDS
                Me.txtStavIsir.Text = .StavKonkursuStr
                Me.txtStavIsirOd.Text = .StavKonkursuOdStr
                ' The grids are bound before NastavHlavicky runs, so any columns produced by
                ' binding are cleared there and replaced by the explicitly added ones.
                Me.dgvAdresy.DataSource = .Adresy
                Me.dgvBankSpojeni.DataSource = .BankovniSpojeni
                Me.dgvKontOsoby.DataSource = .KontaktniOsoby
                Call NastavHlavicky()
                Call ObarviStav()
            End With
        End If
    End Sub

    Private Sub ObarviStav()
        ' The background colour depends on the status value, while the text colour is always blue.
        ' There is no Nothing check here, so callers invoke this only when _ekSub is set.
        txtStavIsir.BackColor = Business.StavKonkursu.DejBarvuPozadiStavu(_ekSub.StavKonkursu)
        txtStavIsir.ForeColor = Color.Blue
    End Sub

    ''' <summary>
    ''' Each grid follows the same steps: turn off automatic columns, hide row headers, clear the
    ''' columns, add named columns, then allow resizing. With AllCells, columns that inherit the
    ''' grid's sizing mode are fitted to their header and cell contents.
    ''' </summary>
    Private Sub NastavHlavicky()
        With dgvAdresy
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()
            UiTools.PridejSloupec(dgvAdresy, "Ulice", "Ulice", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Č.dom.", "CisloDomovni", 200, DataGridViewContentAlignment.MiddleCenter, "Číslo domovní", True)
            UiTools.PridejSloupec(dgvAdresy, "Č.orien.", "CisloOrientacni", 400, DataGridViewContentAlignment.MiddleCenter, "Číslo orientační", True)
            UiTools.PridejSloupec(dgvAdresy, "PSČ", "PSC", 60, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Místo", "Misto", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Okres", "Okres", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Země", "Zeme", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvAdresy, "Typ adresy", "ModAdresy", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With

        With dgvBankSpojeni
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()
            UiTools.PridejSloupec(dgvBankSpojeni, "Č.účtu", "CisloUctu", 200, DataGridViewContentAlignment.MiddleLeft, "Číslo účtu", True)
            UiTools.PridejSloupec(dgvBankSpojeni, "Kód.b.", "KodBanky", 200, DataGridViewContentAlignment.MiddleCenter, "Kód banky", True)
            UiTools.PridejSloupec(dgvBankSpojeni, "Měna", "KodMenyUctu", 400, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvBankSpojeni, "IBAN", "IBAN", 60, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvBankSpojeni, "Aktivní", "JeAktivniStr", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvBankSpojeni, "Zahr.", "JeZahranicniStr", 60, DataGridViewContentAlignment.MiddleLeft, "Je zahraniční", True)
            UiTools.PridejSloupec(dgvBankSpojeni, "Spec.sym.", "SpecSymbol", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvBankSpojeni, "BIC", "BIC", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With

        With dgvKontOsoby
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()
            UiTools.PridejSloupec(dgvKontOsoby, "Jméno", "Jmeno", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvKontOsoby, "Příjmení", "Prijmeni", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvKontOsoby, "Titul", "Titul", 400, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvKontOsoby, "Funkce", "Funkce", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvKontOsoby, "Telefon", "TelZam", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvKontOsoby, "Mobil", "Mobil", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvKontOsoby, "E-mail", "Email", 60, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With
    End Sub

    Private Sub btnClose_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Assigning DialogResult on a modal form closes it; Cancel is used because the form has
        ' nothing to save.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub frmEkSubDetail_Activated(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        ' Activated also fires when focus returns from a child dialog, so this restores the cursor
        ' that the button handlers set before opening their dialogs.
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub btnOveritCrpDph_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOveritCrpDph.Click
        If _ekSub Is Nothing Then Exit Sub
        ' No reset follows ShowDialog; the cursor returns to default through the Activated
        ' handler.
        Me.Cursor = Cursors.WaitCursor
        Dim snemekFrm = New frmStavSubjektuCrpDph(_ekSub)
        snemekFrm.ShowDialog(Me)
    End Sub

    Private Sub btnOveritISIR_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOveritISIR.Click
        If _ekSub Is Nothing Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Dim isirFrm = New FrmStavSubjektuISIR(_ekSub)
        isirFrm.ShowDialog(Me)

        'zobrazit čekací kurzor (může zatížit spojení)
        Me.Cursor = Cursors.WaitCursor
        ' Refresh repaints the form so the wait cursor is visible before the blocking reload
        ' below.
        Me.Refresh()

        'Znovu načti stav subjektu
        _ekSub.NaplnSeDleId(_ekSub.Id, False)

        'Aktualizovat položky
        txtStavIsir.Text = _ekSub.StavKonkursuStr
        ' After the reload, only the status boxes are updated; the other boxes and grids keep
        ' their earlier values.
        txtStavIsirOd.Text = _ekSub.StavKonkursuOdStr

        Call ObarviStav()

        'zobrazit normální kurzor
        Me.Refresh()
        ' The second Refresh repaints the updated status boxes and colour before the cursor is
        ' restored.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmEkSubDetail_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        ' The help topic is chosen by a fixed file name.
        Business.Helper.ZobrazTema(Me, "frmEkSubDetail.htm")
    End Sub

    Private Sub txtStavIsir_DoubleClick(sender As Object, e As EventArgs) Handles txtStavIsir.DoubleClick
        If _ekSub Is Nothing Then Exit Sub
        Dim frm As New IRE.UI.FrmStavKonkursuDetail(_ekSub.StavKonkursu)
        frm.ShowDialog()
        ' Resetting DialogResult to None keeps this detail form open after the nested dialog
        ' returns.
        DialogResult = DialogResult.None
    End Sub
End Class
