' Shows active subscribers in a grid for the user to pick from, and returns the choice to the
' caller through DialogResult. The constructor loads the grid once. Creating a subscriber in a
' child dialog reloads the grid when that dialog ends with OK. Changing the selection keeps a
' label in step with the current row position or the number of selected rows.
Imports Syvafen.Fenix.SpolecneKlient
Imports Syvafen.Fenix.IRE.Business

Public Class frmVyberPredplatitele

  Sub New()

    ' This call is required by the designer.
    InitializeComponent()

    ' Add any initialization after the InitializeComponent() call.
    Me.StartPosition = FormStartPosition.CenterScreen

    NaplnitPredplatitele()

  End Sub

  Private Sub NaplnitPredplatitele()
    With Me.dgvPredplatitele
      ' Binding while auto-generation is still on may create default columns; the Clear below
      ' removes them so only the explicitly added columns remain.
      .DataSource = PredplatitelNotifikaciSeznam.DejSeznam(PredplatitelNotifikaci.EStavPredplatitele.Aktivní, "")
      .AutoGenerateColumns = False
      .Columns.Clear()

      UiTools.PridejSloupec(Me.dgvPredplatitele, "IČO", "Ico", 80, DataGridViewContentAlignment.MiddleCenter, True)
      UiTools.PridejSloupec(Me.dgvPredplatitele, "Název", "Nazev", 80, DataGridViewContentAlignment.MiddleLeft, True)
      UiTools.PridejSloupec(Me.dgvPredplatitele, "E-mail", "Email", 80, DataGridViewContentAlignment.MiddleLeft, True)
      UiTools.PridejSloupec(Me.dgvPredplatitele, "Typ reportu", "TypReportu", 80, DataGridViewContentAlignment.MiddleCenter, True)
      UiTools.PridejSloupec(Me.dgvPredplatitele, "Uživatel", "LoginFx", 80, DataGridViewContentAlignment.MiddleCenter, True)
      UiTools.PridejSloupec(Me.dgvPredplatitele, "Poznámka", "Poznamka", 80, DataGridViewContentAlignment.MiddleLeft, True)

      ' The column is looked up by its header text, so the added column must carry that name; Fill
      ' lets it take the leftover width.
      .Columns("Název").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
      .AllowUserToResizeColumns = True
      .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
    End With

  End Sub

  Private Sub btnStorno_Click(sender As System.Object, e As System.EventArgs) Handles btnStorno.Click
    ' Setting DialogResult on a modally shown form closes it and hands this value to the caller.
    Me.DialogResult = Windows.Forms.DialogResult.Cancel
  End Sub

  Private Sub btnVybrat_Click(sender As System.Object, e As System.EventArgs) Handles btnVybrat.Click
    Me.DialogResult = Windows.Forms.DialogResult.OK
  End Sub

  Private Sub btnNovy_Click(sender As System.Object, e As System.EventArgs) Handles btnNovy.Click
    Using frm As frmPredplatitelNovy = New frmPredplatitelNovy
    frm.StartPosition = FormStartPosition.CenterScreen
    frm.ShowDialog()
    If frm.DialogResult = DialogResult.OK Then
      ' The grid is reloaded only on OK, so cancelling the new-subscriber dialog leaves it
      ' untouched.
      NaplnitPredplatitele()
    End If
    End Using
  End Sub

  Private Sub btnDetail_Click(sender As System.Object, e As System.EventArgs) Handles btnDetail.Click
    MsgBox("Ještě není", MsgBoxStyle.Information, "")
  End Sub

  Private Sub dgvPredplatitele_SelectionChanged(sender As Object, e As System.EventArgs) Handles dgvPredplatitele.SelectionChanged
    ' With no current row, as in an empty grid, there is nothing to report.
    If Me.dgvPredplatitele.CurrentRow Is Nothing Then Return
    If Me.dgvPredplatitele.Visible Then
      Me.lblPocet.Text = UiTools.DejPoziciRadku(Me.dgvPredplatitele, "")
      ' When several rows are selected, the position text is replaced by a count of the selection.
      If Me.dgvPredplatitele.SelectedRows.Count > 1 Then Me.lblPocet.Text = mdiMain.DejPoctyRadku(Me.dgvPredplatitele, "vybráno")
    End If
  End Sub
End Class
