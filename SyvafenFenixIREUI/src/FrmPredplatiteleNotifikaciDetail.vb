' Edits one notification subscriber (name, IČO, e-mail, note, report type, linked Fénix user) and
' manages the list of tracked subjects attached to it. The constructor loads the record by id and
' fills the combos; Load then builds the grid columns, copies the record into the controls and
' loads the tracked subjects filtered by the state combo and the "any record" checkbox. Ulozit
' validates the controls, writes them back into the shared record, stores it and redisplays it;
' adding subjects requires that save to succeed first. Every grid reload goes through
' NactiSledovaneSubjekty, which also recolours rows and updates the counter label. Buttons that
' must not close the dialog reset DialogResult to None.
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.SpolecneKlient

Public Class FrmPredplatiteleNotifikaciDetail

    ''' <summary>
    ''' Record shared by every method on the form; it is replaced in the constructor, in
    ''' VytvoritNovy and by the result of Deaktivovat.
    ''' </summary>
    Private _predplatitel As New PredplatitelNotifikaci()
    ''' <summary>
    ''' Login passed by the caller; when non-empty the user combo is fixed to it, and VytvoritNovy
    ''' and NastavUzivateleFx leave the combo untouched.
    ''' </summary>
    Private _loginUzivatele As String = ""
    ''' <summary>
    ''' True only between VytvoritNovy and the next successful Ulozit; it decides whether the id
    ''' returned by DbUlozit is stored and whether Deaktivovat does anything.
    ''' </summary>
    Friend Property IsNew As Boolean = False

    Sub New(ByVal pId As Integer, loginUzivatele As String)

        ' For Windows Form Designer support.
        InitializeComponent()

        StartPosition = FormStartPosition.CenterScreen

        ' naplnim combo se stavem konkursu pro filtr
        cbStavKonkursu.DataSource = System.Enum.GetValues(GetType(StavKonkursu.EStavIsirFiltr))
        If (cbStavKonkursu.Items.Count > 0) Then
            cbStavKonkursu.SelectedIndex = 0
        End If

        ' Replaces the empty instance from the field initializer with the record loaded by id.
        _predplatitel = New PredplatitelNotifikaci(pId)
        _loginUzivatele = loginUzivatele
        ' Naplň seznam uživatelů Fénix do comboboxu.
        PredplatitelNotifikaci.NaplnUzivateleFenix(cboUzivatelFenix, True)
        If (_loginUzivatele.Length > 0) Then
            cboUzivatelFenix.SelectedItem = loginUzivatele

            ' Pokud je spuštěno z detailu uživatele, zakaž ComboBox s uživateli.
            cboUzivatelFenix.Enabled = False
        End If

        ' Only the enum values are listed here; ZobrazObjekt later selects the record's own report
        ' type.
        cboTypReportu.DataSource = System.Enum.GetValues(GetType(PredplatitelNotifikaci.ETypReportu))

    End Sub

    ''' <summary>
    ''' Resets the form to a blank unsaved subscriber and reloads the grid from the fresh object so
    ''' the previous subscriber's subjects disappear.
    ''' </summary>
    Private Sub VytvoritNovy()
        IsNew = True
        Me.Text = "Předplatitel notifikací - <Nový>"
        _predplatitel = New PredplatitelNotifikaci()

        txtIco.Text = ""
        txtNazev.Text = ""
        txtEmail.Text = ""
        txtPoznamka.Text = ""
        ' Ulozit reads the inactive flag from this label's visibility, so hiding it makes the new
        ' record active.
        lblNeaktivni.Visible = False
        If (_loginUzivatele.Length <= 0) Then cboUzivatelFenix.SelectedIndex = 0

        NactiSledovaneSubjekty()

        txtIco.Focus()
    End Sub

    ''' <summary>
    ''' Ověří správnost formátu e-mailové adresy.
    ''' </summary>
    ''' <param name="emailAddresses">E-mailová adresa. Více adres by měly být oddělené středníkem.</param>
    ''' <returns>Boolean. Pokud je e-mailová adresa řádně vyplněna, vrací True; v opačném případě False.</returns>
    Private Function VerifyEmailAddresses(ByVal emailAddresses As String) As Boolean
        Dim blIsEmailOk As Boolean = False

        ' Rozparsuj adresy.
        Dim separator As Char = CChar(";")
        ' Null or empty input skips the loop and leaves the result False, so an empty field never
        ' passes.
        If (Not String.IsNullOrEmpty(emailAddresses)) Then
            ' Every segment, including an empty one left by a trailing semicolon, is passed to
            ' Mailer unchanged.
            For Each emailAddress As String In emailAddresses.Split(separator)
                ' Ověř jednotlivé adresy.
                blIsEmailOk = Mailer.VerifyEmailAddress(emailAddress.ToString)
                If (blIsEmailOk = False) Then
                    Exit For
                End If
            Next
        End If

        VerifyEmailAddresses = blIsEmailOk
    End Function 'VerifyEmailAddresses

    ''' <summary>
    ''' Uloží záznam
    ''' </summary>
    ''' <remarks></remarks>
    Private Function Ulozit() As Boolean
        Dim vystup As Boolean = False

        If txtNazev.Text = "" Then
            MsgBox("Není zadán název předplatitele", MsgBoxStyle.Exclamation, "Pozor")
            txtNazev.Focus()
            Return vystup

        ElseIf txtEmail.Text = "" Then
            MsgBox("Není zadán e-mail předplatitele", MsgBoxStyle.Exclamation, "Pozor")
            txtEmail.Focus()
            Return vystup

            ' Ověř e-mailovou adresu.
        ElseIf VerifyEmailAddresses(txtEmail.Text) = False Then
            MsgBox("Zadaná e-mailová adresa nemá platný tvar", MsgBoxStyle.Exclamation, "Pozor")
            txtEmail.Focus()
            Return vystup

        End If

        With _predplatitel
            .Ico = txtIco.Text
            .Nazev = txtNazev.Text
            .Email = txtEmail.Text
            .Poznamka = txtPoznamka.Text
            ' The label's visibility was set from the record by ZobrazObjekt, so the stored
            ' inactive flag round-trips through it.
            .Neaktivni = lblNeaktivni.Visible
            .TypReportu = CType(cboTypReportu.SelectedItem, PredplatitelNotifikaci.ETypReportu)
            ' Index 0 means no link; any higher index builds a user object from the item's text as
            ' the login, with an empty second argument.
            If cboUzivatelFenix.SelectedIndex > 0 Then
                'pokud je vybrana nejaka hodnota coby uzivatel a ne "<Zrušit vazbu>", pak
                .UzivatelFenix = New SpolecneKlient.UzivatelFenix(cboUzivatelFenix.SelectedItem.ToString(), "")
            Else
                'ze selectu je vybrana hodnota "<Zrusit vazbu>", nejsou zadni uzivatele, nebo neni combo naplnene
                .UzivatelFenix = Nothing
            End If
        End With

        ' DbUlozit returns an id; it is copied onto the object only for a new record, so the
        ' object then carries the id of the newly stored row.
        Dim idObjektu As Integer = _predplatitel.DbUlozit()
        If IsNew Then
            _predplatitel.Id = idObjektu
        End If
        IsNew = False

        ' Redisplays from the saved object so the title and the last e-mail date reflect what was
        ' stored.
        ZobrazObjekt()

        Return True

    End Function 'Ulozit

    ''' <summary>
    ''' Deaktivuje objekt
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Deaktivovat()
        ' Nothing happens for an unsaved record; otherwise the current inactive flag is passed and
        ' the returned object replaces the field, after which ZobrazObjekt sets the label and the
        ' button caption from its Neaktivni.
        If Not IsNew Then
            _predplatitel = _predplatitel.DbDeaktivovat(_predplatitel.Neaktivni)
            ZobrazObjekt()
        End If
    End Sub

    ''' <summary>
    ''' Načte data do formuláře
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ZobrazObjekt()
        ' Copies the record into the controls; the toolbar button caption reads "Reaktivovat" for
        ' an inactive record and "Deaktivovat" otherwise.
        With _predplatitel
            Me.Text = String.Format("Předplatitel notifikací - {0} {1}", .Nazev, .Ico)
            txtEmail.Text = .Email
            txtIco.Text = .Ico
            txtNazev.Text = .Nazev
            txtEmail.Text = .Email
            txtPoznamka.Text = .Poznamka
            txtDatumPoslednihoEmailu.Text = .DatumOdeslaniEmailuStr

            lblNeaktivni.Visible = .Neaktivni
            cboTypReportu.SelectedItem = .TypReportu
            If (.Neaktivni) Then
                tsbDeaktivovat.Text = "Reaktivovat"
                tsbDeaktivovat.ToolTipText = "Reaktivovat"
            Else
                tsbDeaktivovat.Text = "Deaktivovat"
                tsbDeaktivovat.ToolTipText = "Deaktivovat"
            End If

        End With

        NastavUzivateleFx()

    End Sub

    ''' <summary>
    ''' Only runs when no login was fixed by the caller; it resets to index 0 and searches the items
    ''' for the record's login, so if that login is not listed the combo stays at 0 and the next
    ''' Ulozit clears the link.
    ''' </summary>
    Private Sub NastavUzivateleFx()
        ' ZOBRAZ UZIVATELE FX
        If (_loginUzivatele.Length <= 0) Then
            cboUzivatelFenix.SelectedIndex = 0
            If (Not _predplatitel.UzivatelFenix Is Nothing) Then
                For i = 0 To cboUzivatelFenix.Items.Count - 1
                    Dim radekLogin As String = _predplatitel.UzivatelFenix.Login
                    If (radekLogin = cboUzivatelFenix.Items.Item(i).ToString) Then
                        cboUzivatelFenix.SelectedIndex = i
                        Exit For
                    End If
                Next
            End If
        End If
    End Sub

    ''' <summary>
    ''' Columns are declared by hand and bound to SledovanySubjekt properties by name;
    ''' AutoGenerateColumns is off so no other properties appear, and Clear keeps repeated calls
    ''' from duplicating columns.
    ''' </summary>
    Private Sub InitGridHeader()

        With dgvSledovaneSubjekty
            .AutoGenerateColumns = False
            .RowHeadersVisible = False

            .Columns.Clear()

            UiTools.PridejSloupec(dgvSledovaneSubjekty, "IČO", "IcoSubjektu", 70, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "RČ", "RcSubjektu", 80, DataGridViewContentAlignment.MiddleCenter, "Rodné číslo", True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Narození", "DatumNarozeniStr", 75, DataGridViewContentAlignment.MiddleCenter, "Datum narození", True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Název", "NazevSubjektuUplny", 200, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Typ subjektu", "TypExtSubjektu", 70, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Stav", "StavKonkursuStr", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Stav od", "StavOd", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Ověřeno", "DatumOvereni", 100, DataGridViewContentAlignment.MiddleCenter, "Datum posledního ověření v ISIR", True)
            UiTools.PridejSloupecCheckBox(dgvSledovaneSubjekty, "Změna", "ZmenaStavu", 55, DataGridViewContentAlignment.MiddleCenter, "Indikuje změnu stavu při posledním ověřování")
            UiTools.PridejSloupecUrl(dgvSledovaneSubjekty, "Detail v ISIR", "urlDetailRizeni", 80, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Předchozí stav", "StavKonkursuPredchoziStr", 100, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Předchozí stav od", "StavOdPredchozi", 100, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvSledovaneSubjekty, "Sledován od", "SledovanOd", 75, DataGridViewContentAlignment.MiddleCenter, Nothing, True)

            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

        End With

    End Sub ' InitGridHeader


    ''' <summary>
    ''' Asks the record for subjects matching the selected state filter and the checkbox, then
    ''' recolours rows and refreshes the counter, because rebinding recreates the rows and loses
    ''' their styles.
    ''' </summary>
    Private Sub NactiSledovaneSubjekty()
        If _predplatitel IsNot Nothing Then
            Me.Cursor = Cursors.WaitCursor
            dgvSledovaneSubjekty.SetDataSourceKeepSortOrder(_predplatitel.DejSeznamSledovanychSubjektu(CType(cbStavKonkursu.SelectedItem, StavKonkursu.EStavIsirFiltr), chkJakykolivZaznam.Checked))
            Me.Cursor = Cursors.Default
        Else
            ' Unreachable in practice, as the field is always assigned, but it leaves an empty
            ' grid.
            dgvSledovaneSubjekty.DataSource = Nothing
        End If
        ObarviStavy()
        SetCounterLabel()
    End Sub

    ''' <summary>
    ''' Row styles do not travel with the bound items, so this runs after every rebind and after
    ''' every sort.
    ''' </summary>
    Private Sub ObarviStavy()
        For Each dgvRow As DataGridViewRow In dgvSledovaneSubjekty.Rows
            ' Assumes every row is bound to a SledovanySubjekt; the background comes from that
            ' subject's state.
            Dim s As SledovanySubjekt = CType(dgvRow.DataBoundItem, SledovanySubjekt)
            dgvRow.DefaultCellStyle.BackColor = s.StavKonkursu.BarvaPozadi
        Next
        Me.Refresh()
    End Sub 'ObarviStavy

    ''' <summary>
    ''' With more than one selected row the label shows the selection count; otherwise it shows the
    ''' current row position.
    ''' </summary>
    Private Sub SetCounterLabel()
        If dgvSledovaneSubjekty.SelectedRows.Count > 1 Then
            ' Více zaznamů je vybráno, přizpůsob zobrazení.
            Me.lblPocetSubjektu.Text = SpolecneKlient.mdiMain.DejPoctyRadku(dgvSledovaneSubjekty, "vybráno")
        Else
            ' Standardní počet zobrazených záznamů.
            Me.lblPocetSubjektu.Text = SpolecneKlient.UiTools.DejPoziciRadku(dgvSledovaneSubjekty, "")
        End If
    End Sub

    ''' <summary>
    ''' Export dat do CSV formátu (Excel), spuštění aplikace Excel.
    ''' </summary>
    Private Sub VystupDoCsvSpustitExcel()
        ' Exports only the list currently bound to the grid, so the state filter applies; the
        ' returned value is passed to Process.Start, which opens it with the application
        ' associated with its file type.
        If _predplatitel IsNot Nothing Then
            If dgvSledovaneSubjekty.DataSource IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                Dim vystup As String = SledovaneSubjektyTools.VystupDoCSV(_predplatitel, DirectCast(dgvSledovaneSubjekty.DataSource, SledovanySubjektList))
                Me.Cursor = Cursors.Default
                ' Spuštění aplikace typu Excel na straně uživatele.
                System.Diagnostics.Process.Start(vystup)
            End If
        End If
    End Sub

#Region " Event handlers "

    ''' <summary>
    ''' Opens the detail modally, then reloads just that item from the database and recolours rows
    ''' without rebinding the grid.
    ''' </summary>
    Private Sub btnSubjektDetail_Click(sender As Object, e As EventArgs) Handles btnSubjektDetail.Click
        If dgvSledovaneSubjekty.CurrentRow IsNot Nothing Then
            Dim sledovanySubjekt As SledovanySubjekt = DirectCast(dgvSledovaneSubjekty.CurrentRow.DataBoundItem, SledovanySubjekt)
            If sledovanySubjekt IsNot Nothing Then
                Dim frm As New FrmSledovanySubjektDetail(sledovanySubjekt.Id)
                frm.ShowDialog()
                sledovanySubjekt.DbNactiZnovu()
                ObarviStavy()
            End If
        Else
            MsgBox("Není vybrán žádný sledovaný subjekt", vbInformation, "Upozornění")
        End If
        ' Reset to None so the click does not close this dialog.
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    Private Sub btnSubjektPridat_Click(sender As Object, e As EventArgs) Handles btnSubjektPridat.Click
        ' Adding subjects needs a stored subscriber, so the form is saved first; failed validation
        ' keeps the dialog open.
        If Not Ulozit() Then
            Me.DialogResult = Windows.Forms.DialogResult.None
            Exit Sub
        End If
        ' The wait cursor set here is restored by NactiSledovaneSubjekty after the selection
        ' dialog closes.
        Cursor = Cursors.WaitCursor
        Dim frm As New frmSledovaneSubjektyVyber(_predplatitel)
        frm.ShowDialog()
        NactiSledovaneSubjekty()
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub

    Private Sub btnSubjekVyjmout_Click(sender As Object, e As EventArgs) Handles btnSubjekVyjmout.Click
        If (dgvSledovaneSubjekty.SelectedRows.Count > 0) Then
            ' The confirmation defaults to No; the grid is reloaded whatever the answer.
            If MsgBox("Opravdu chcete od předplatitele <" & _predplatitel.Nazev & "> vyjmout vybrané sledované subjekty?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "Pozor") = MsgBoxResult.Yes Then
                For Each dgvRow As DataGridViewRow In dgvSledovaneSubjekty.SelectedRows
                    _predplatitel.DbVyjmoutSledovanySubjekt(DirectCast(dgvRow.DataBoundItem, SledovanySubjekt))
                Next
            End If
            NactiSledovaneSubjekty()
        Else
            MsgBox("Nejsou vybrány žádné sledované subjekty k vyjmutí", vbInformation, "Upozornění")
        End If
        Me.DialogResult = Windows.Forms.DialogResult.None
    End Sub


    Private Sub tsbNovy_Click(sender As Object, e As EventArgs) Handles tsbNovy.Click
        VytvoritNovy()
    End Sub

    ''' <summary>
    ''' Only a successful save sets OK and closes the dialog.
    ''' </summary>
    Private Sub tsbUlozit_Click(sender As Object, e As EventArgs) Handles tsbUlozit.Click
        If Not Ulozit() Then
            Exit Sub
        Else
            Me.DialogResult = Windows.Forms.DialogResult.OK
        End If
    End Sub

    Private Sub tsbDeaktivovat_Click(sender As Object, e As EventArgs) Handles tsbDeaktivovat.Click
        Deaktivovat()
    End Sub

    Private Sub tsbUndo_Click(sender As Object, e As EventArgs) Handles tsbUndo.Click

    End Sub

    Private Sub tbsAktualizovat_Click(sender As Object, e As EventArgs) Handles tbsAktualizovat.Click

    End Sub

    Private Sub btnZavrit_Click(sender As Object, e As EventArgs) Handles btnZavrit.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' Refreshes the counter and the ISIR button state each time the form regains focus, for
    ''' example after a child dialog closes.
    ''' </summary>
    Private Sub frmPredplatiteleNotifikaciDetail_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        dgvSledovaneSubjekty_SelectionChanged(sender, e)
        dgvSledovaneSubjekty.Focus()
    End Sub

    Private Sub frmPredplatiteleNotifikaciDetail_HelpRequested(sender As Object, hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Helper.ZobrazTema(Me, Me.Name)
    End Sub

    Private Sub frmPredplatiteleNotifikaciDetail_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' If the current cell is the ISIR link and the page opens, that is all; otherwise the subject
    ''' detail opens as with the button.
    ''' </summary>
    Private Sub dgvSledovaneSubjekty_DoubleClick(sender As Object, e As EventArgs) Handles dgvSledovaneSubjekty.DoubleClick
        If UiTools.OpenWebIsirFromCurrentCell(dgvSledovaneSubjekty) = True Then
            Exit Sub
        End If
        btnSubjektDetail_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Enter in these text boxes moves to the next control; txtEmail is handled by this and by the
    ''' character filter below.
    ''' </summary>
    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtIco.KeyPress, txtNazev.KeyPress, txtPoznamka.KeyPress, txtEmail.KeyPress
        Select Case e.KeyChar
            Case ControlChars.Cr
                SendKeys.Send("{TAB}")
        End Select
    End Sub

    ''' <summary>
    ''' Allows only lowercase a–z (97–122), digits, '.', '_', '-', ';' for several addresses, '@'
    ''' and Backspace; e.g. 'A' (65) matches none of these and is swallowed, so uppercase letters
    ''' cannot be typed.
    ''' </summary>
    Private Sub txtEmail_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEmail.KeyPress
        Dim validChars As String = "@"

        'Kontrola zadávaných hodnot do email boxu
        If e.KeyChar <> ControlChars.Back Then
            If Asc(e.KeyChar) < 97 Or Asc(e.KeyChar) > 122 Then
                ' v pripade, ze se nejdeda o malé písmeno v rozmezí 97-122,
                ' zjištujeme, zda se nejedná o jeden z následujících symbolů
                If Asc(e.KeyChar) <> 46 And Asc(e.KeyChar) <> 95 And e.KeyChar <> CChar("-") And Asc(e.KeyChar) <> 59 Then
                    ' v případě že ne, zjišťujeme, zda se nejedná o číslici
                    If Asc(e.KeyChar) < 48 Or Asc(e.KeyChar) > 57 Then
                        ' v případě že ne, může se jednat o zavináč

                        If validChars.IndexOf(e.KeyChar) = -1 Then
                            e.Handled = True
                        End If
                    End If
                End If
            End If
        End If
    End Sub


    Private Sub tsbOveritSubjekty_Click(sender As Object, e As EventArgs) Handles tsbOveritSubjekty.Click
        If _predplatitel IsNot Nothing Then
            ' The whole list is fetched without the grid's filter, so every tracked subject is
            ' checked.
            Dim seznam = _predplatitel.DejSeznamSledovanychSubjektu()
            Dim rowcount As Integer = 0
            Me.Cursor = Cursors.WaitCursor


            ' počet spojení v aktuální dávce
            Dim cntBatch As Integer = 0
            For Each sledovanySubjekt As SledovanySubjekt In seznam
                rowcount += 1
                Me.Refresh()
                sledovanySubjekt.OveritVIsir()
                Me.Refresh()
                cntBatch += 1
                ' After every WsBatchSize checks the loop sleeps WsBatchPause seconds; with 10 and
                ' 5, 25 subjects pause after the 10th and 20th checks, and the UI thread is
                ' blocked throughout, with Refresh only repainting.
                If (cntBatch >= Nastaveni.Globalni.WsBatchSize) Then
                    ' dosáhl jsem počtu spojení v jedné dábce, zastavím na několik sekund
                    cntBatch = 0
                    System.Threading.Thread.Sleep(Nastaveni.Globalni.WsBatchPause * 1000)
                End If
            Next
            ' Reloads so the new states, change flags and colours show.
            NactiSledovaneSubjekty()
            Me.Cursor = Cursors.Default
        End If
    End Sub

    ''' <summary>
    ''' The ISIR button is enabled only when the current row's subject has a non-empty detail URL.
    ''' </summary>
    Private Sub dgvSledovaneSubjekty_SelectionChanged(sender As Object, e As EventArgs) Handles dgvSledovaneSubjekty.SelectionChanged
        SetCounterLabel()
        Me.btnDetailVIsir.Enabled = False

        If dgvSledovaneSubjekty.Rows.Count > 0 Then
            Dim sledovanySubjekt As SledovanySubjekt = GetCurrentRowSledovanySubjekt()

            If sledovanySubjekt IsNot Nothing AndAlso String.IsNullOrEmpty(sledovanySubjekt.UrlDetailRizeni) = False Then
                Me.btnDetailVIsir.Enabled = True
            End If
        End If
    End Sub

    Private Sub dgvSledovaneSubjekty_Sorted(sender As Object, e As EventArgs) Handles dgvSledovaneSubjekty.Sorted
        ObarviStavy()
    End Sub

    Private Sub tsbToExcel_Click(sender As Object, e As EventArgs) Handles tsbToExcel.Click
        VystupDoCsvSpustitExcel() ' Sepsání dat do CSV (Excel) souboru a spuštění aplikace Excel.
    End Sub

    Private Sub tsbTisk_Click(sender As Object, e As EventArgs) Handles tsbTisk.Click
        ' Prints the list currently bound to the grid, with the active filter applied.
        SledovaneSubjektyTools.Tisk(DirectCast(dgvSledovaneSubjekty.DataSource, SledovanySubjektList))
    End Sub

    Private Sub chkJakykolivZaznam_CheckedChanged(sender As Object, e As EventArgs) Handles chkJakykolivZaznam.CheckedChanged
        ' "Any record" overrides the state filter, so the state combo is disabled while it is
        ' checked.
        cbStavKonkursu.Enabled = Not chkJakykolivZaznam.Checked
        NactiSledovaneSubjekty()
    End Sub

    ''' <summary>
    ''' Columns must exist before data is bound, and the record is shown before the grid so the user
    ''' combo and title are set first.
    ''' </summary>
    Private Sub FrmPredplatiteleNotifikaciDetail_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        InitGridHeader()
        ZobrazObjekt()
        NactiSledovaneSubjekty()
    End Sub

    Private Sub cbStavKonkursu_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cbStavKonkursu.SelectedIndexChanged
        ' Skips reloading until the grid has been bound once, which keeps the constructor's combo
        ' fill from loading data early.
        If dgvSledovaneSubjekty.DataSource IsNot Nothing Then
            NactiSledovaneSubjekty()
        End If
    End Sub

    Private Sub btnDetailVIsir_Click(sender As Object, e As EventArgs) Handles btnDetailVIsir.Click
        Dim sledovanySubjekt As SledovanySubjekt = GetCurrentRowSledovanySubjekt()
        If sledovanySubjekt IsNot Nothing AndAlso String.IsNullOrEmpty(sledovanySubjekt.UrlDetailRizeni) = False Then
            UiTools.OpenWebIsirSubjektu(sledovanySubjekt.UrlDetailRizeni)
        End If
    End Sub

    ''' <summary>
    ''' Returns Nothing when the grid has no current row.
    ''' </summary>
    Private Function GetCurrentRowSledovanySubjekt() As SledovanySubjekt
        Dim sledovanySubjekt As SledovanySubjekt = Nothing

        If dgvSledovaneSubjekty.CurrentRow IsNot Nothing Then
            sledovanySubjekt = DirectCast(dgvSledovaneSubjekty.CurrentRow.DataBoundItem, SledovanySubjekt)
        End If

        Return sledovanySubjekt
    End Function

#End Region

End Class
