' Shows one tracked subject, loaded by its id, in a modal form: text boxes for its identifiers and
' state, and a grid of its subscribers. The single `_ss` object is shared by every handler. Load
' builds the grid columns first and then calls Zobrazit to fill the controls. Save, delete and the
' verify action read or replace `_ss`, and the form's DialogResult reports how it closed: Cancel
' for close or Escape, Abort after a successful delete.
Imports Syvafen.Fenix.IRE.Business

Friend Class FrmSledovanySubjektDetail
    ''' <summary>
    ''' Loaded once in the constructor and replaced with a fresh instance after verification; every
    ''' display and action method reads it.
    ''' </summary>
    Private _ss As SledovanySubjekt

#Region "konstruktor"
    Friend Sub New(ByVal idSledSubj As Integer)

        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        ' Add any initialization after the InitializeComponent() call.
        Me.StartPosition = FormStartPosition.CenterParent
        ' Only loads the data; controls are filled later in the Load handler, after the grid
        ' columns exist.
        _ss = New SledovanySubjekt(idSledSubj)

    End Sub
#End Region
#Region "private functions"

    ''' <summary>
    ''' Copies the subject's properties into the text boxes, binds the subscriber list and then
    ''' colours the state box. Runs on Load and again after every verification.
    ''' </summary>
    Private Sub Zobrazit()
        If _ss Is Nothing Then Exit Sub

        With _ss
            ' Zobrazit can run more than once, so the name is appended to the caption only if it
            ' is not already there, keeping the title from growing on each refresh.
            If Not Me.Text.Contains(.NazevSubjektu) Then
                Me.Text &= .NazevSubjektu
            End If


            txtId.Text = .Id.ToString
            txtIc.Text = .IcoSubjektu
            txtRc.Text = .RcSubjektu
            txtStavIsir.Text = .StavKonkursu.Stav
            txtStavOd.Text = .StavOdStr
            txtOverenoDne.Text = .DatumOvereniStr


            txtNazev.Text = .NazevSubjektu
            txtJmeno.Text = .JmenoSubjektu
            txtTypExtSubjektu.Text = .TypExtSubjektu.ToString
            txtDatumNarozeni.Text = .DatumNarozeniStr

            ' Enabled only for a determined type, which matches btnDetailEksub_Click, where only
            ' the two known types open a detail form.
            btnDetailEksub.Enabled = (.TypExtSubjektu () <> SledovanySubjekt.ETypExtSubjektu.Neurčeno)

        End With

        ' AutoGenerateColumns is False, so this binding shows only the columns that InitGridHeader
        ' added.
        dgvPredplatitele.DataSource = _ss.DejSeznamPredplatiteluSledovanehoSubjektu
        ObarviStav()

    End Sub

#Region "headers"

    Private Sub InitGridHeader()
        With Me.dgvPredplatitele
            ' Turned off so the grid shows just the six columns added below, not every property of
            ' the bound items.
            .AutoGenerateColumns = False


            UiTools.PridejSloupec(dgvPredplatitele, "IČO", "Ico", 40, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Název", "Nazev", 40, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "E-mail", "Email", 40, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Aktivní", "AktivniStr", 40, DataGridViewContentAlignment.MiddleCenter, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Uživatel", "LoginFx", 40, DataGridViewContentAlignment.MiddleLeft, Nothing, True)
            UiTools.PridejSloupec(dgvPredplatitele, "Poznámka", "Poznamka", 40, DataGridViewContentAlignment.MiddleLeft, Nothing, True)

            ' All columns size to their content, except Název, which takes the remaining width.
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            .Columns("Název").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

#End Region

    Private Sub Ulozit()
        Me.Cursor = Cursors.WaitCursor
        If _ss IsNot Nothing Then

            ' Writes the four editable fields back into the object before persisting. The id,
            ' state and type boxes are not sent.
            _ss.SetAfterEdit(txtIc.Text, txtRc.Text, txtNazev.Text, txtJmeno.Text)

            ' The confirmation appears only when the save reports success, and the cursor is reset
            ' either way.
            If _ss.DbUlozOprava Then
                MsgBox("Oprava sledovaného subjektu byla uložena", MsgBoxStyle.Information, "Ok")
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub Vymazat()

        ' DefaultButton2 makes No the default answer, so pressing Enter does not delete.
        If MsgBox("Opravdu chcete odstranit sledovaný subjekt <" & _ss.NazevSubjektu & "> a vymazat ho od všech předplatitelů?", MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "Pozor") = MsgBoxResult.Yes Then
            If _ss.DbVymaz(True) Then
                ' Abort closes the modal form and lets the caller tell a deletion apart from a
                ' plain close, which returns Cancel.
                Me.DialogResult = DialogResult.Abort
            End If
        End If


    End Sub


    Private Sub OveritVIsir()

        Me.Cursor = Cursors.WaitCursor
        _ss.OveritVIsir()
        ' Reloads by the same id so the form shows whatever the verification stored, then
        ' redisplays without duplicating the caption.
        _ss = New SledovanySubjekt(_ss.Id)
        Zobrazit()
        Me.Cursor = Cursors.Default

    End Sub

    Private Sub ObarviStav()
        Dim barva As System.Drawing.Color

        ' The background colour comes from the state id; the foreground is always blue.
        barva = StavKonkursu.DejBarvuPozadiStavu(_ss.StavKonkursu.Id)
        txtStavIsir.BackColor = barva
        txtStavIsir.ForeColor=Color.Blue
        ' The link is enabled only when a detail URL exists, and the click handler checks the same
        ' condition again.
        linkUrl.Enabled=_ss IsNot nothing andalso not String.IsNullOrEmpty(_ss.UrlDetailRizeni)
    End Sub

#End Region


    Private Sub btnZavrit_Click (ByVal sender As System.Object, ByVal e As EventArgs) Handles btnZavrit.Click
        ' Setting DialogResult on a modal form closes it.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnDetailEksub_Click(ByVal sender As System.Object, ByVal e As EventArgs) Handles btnDetailEksub.Click

        ' Any other type, such as Neurčeno, does nothing; the button is disabled for it anyway.
        Select Case _ss.TypExtSubjektu
            Case SledovanySubjekt.ETypExtSubjektu.Ek_subjekt
                Dim eksub As EksubFx = New EksubFx(_ss.IdExtSubjektu, False)

                If Not eksub Is Nothing Then
                    Dim f As FrmEkSubDetail = New FrmEkSubDetail(eksub)
                    f.ShowDialog()
                Else
                    MsgBox("Sledovaný subjekt není platný ekonomický subjekt", MsgBoxStyle.Information, "Upozornění")
                    Exit Sub
                End If
            Case SledovanySubjekt.ETypExtSubjektu.Plátce_poh
                Dim dluznikSub As Dluznik = New Dluznik(_ss.IdExtSubjektu)

                If Not dluznikSub is Nothing then
                    Dim f As FrmDluznikDetail = new FrmDluznikDetail(dluznikSub)
                    f.ShowDialog()
                Else
                    MsgBox("Sledovaný subjekt není platný ekonomický subjekt", MsgBoxStyle.Information, "Upozornění")
                    Exit Sub
                End If
            Case Else
        End Select

    End Sub

    Private Sub tsbSave_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbSave.Click
        Ulozit()
    End Sub

    Private Sub tsbDelete_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbDelete.Click
        Vymazat()
    End Sub

    Private Sub tsbOveritVIsir_Click(ByVal sender As Object, ByVal e As EventArgs) Handles tsbOveritVIsir.Click
        OveritVIsir()
    End Sub

    Private Sub tsbDetailVIsir_Click(sender As Object, e As EventArgs) Handles tsbDetailVIsir.Click
        If _ss IsNot Nothing Then
            UiTools.SearchWebIsirSubjektu(_ss.IcoSubjektu, _ss.RcSubjektu, _ss.NazevSubjektu)
        Else
            MsgBox("Není vybrán platný sledovaný subjekt", MsgBoxStyle.Exclamation, "Pozor")
        End If
    End Sub

    Private Sub frmSledovanySubjektDetail_HelpRequested(sender As Object, hlpevent As HelpEventArgs) Handles MyBase.HelpRequested
        Helper.ZobrazTema(Me, Me.Name)
    End Sub

    Private Sub frmSledovanySubjektDetail_KeyUp(sender As Object, e As KeyEventArgs) Handles MyBase.KeyUp
        If e.KeyCode = Keys.Escape Then Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub txtStavIsir_DoubleClick(sender As Object, e As EventArgs) Handles txtStavIsir.DoubleClick
        Dim frmStav As New FrmStavKonkursuDetail(_ss.StavKonkursu.Id)
        frmStav.ShowDialog()
        ' Set to None after the child dialog returns, so this form stays open.
        Me.DialogResult = DialogResult.None
    End Sub

    ''' <summary>
    ''' Enter in any listed box moves focus to the next control by sending a Tab.
    ''' </summary>
    Private Sub txt_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtNazev.KeyPress, txtJmeno.KeyPress, txtStavIsir.KeyPress, txtStavOd.KeyPress, txtIc.KeyPress, txtRc.KeyPress, txtId.KeyPress, txtTypExtSubjektu.KeyPress
        Select Case e.KeyChar
            Case Chr(13)

                System.Windows.Forms.SendKeys.Send("{TAB}")
        End Select
    End Sub

    Private Sub FrmSledovanySubjektDetail_Load(sender As Object, e As EventArgs) Handles Me.Load
        ' The column order matters: InitGridHeader must run before Zobrazit binds the data source.
        InitGridHeader()
        Zobrazit
    End Sub

#Region "GUI Event Handlers"

    Private Sub linkUrl_LinkClicked(sender As Object, e As LinkLabelLinkClickedEventArgs) Handles linkUrl.LinkClicked
        If _ss IsNot Nothing AndAlso Not String.IsNullOrEmpty(_ss.UrlDetailRizeni) Then
            UiTools.OpenWebIsirSubjektu(_ss.UrlDetailRizeni)
        End If
    End Sub
#End Region

End Class
