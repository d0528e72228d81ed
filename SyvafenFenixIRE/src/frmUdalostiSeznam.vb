' A Windows Forms window that lists logged events in a grid, filtered by a date range, user,
' computer, event type and description text. Every filter change, F5 or Enter in the description
' box ends in NaplnSeznamUdalosti, which passes the current filter values to the business layer
' and rebinds the grid. During Load the filter controls are filled first, then the list is loaded,
' and only then are the grid columns built. The CanFocus checks stop the reloads that filling the
' controls would otherwise trigger before the form is visible.
Imports Syvafen.Fenix.SpolecneKlient


Public Class frmUdalostiSeznam

    Private Sub NaplnSeznamUdalosti()

        Dim uzivatel As String

        ' Admins may filter by any user; index 0 counts as no user filter and is passed as an
        ' empty string. Other users are forced to the first entry, and that entry's own value is
        ' passed. If the index actually changes, cbo_SelectedIndexChanged runs a nested reload
        ' before this one finishes.
        If PrihlasenaOsoba.UzivatelFx.JeAdmin Then
            uzivatel = IIf(cboUzivatel.SelectedIndex > 0, cboUzivatel.SelectedValue, "").ToString
        Else
            cboUzivatel.SelectedIndex = 0
            uzivatel = cboUzivatel.SelectedValue.ToString
        End If

        With dgvUdalosti
            ' The computer and description filters follow the same rule as the user: index 0 or
            ' empty text passes an empty string. The type filter is always passed as the selected
            ' enum value.
            .DataSource = IRE.Business.UdalostList.DejSeznamUdalosti( _
             dtpOd.Value, _
             dtpDo.Value, _
             -1, _
             CType(cboTypUdalosti.SelectedItem, IRE.Business.Udalost.ETypUdalosti), _
             uzivatel, _
             IIf(cboPocitac.SelectedIndex > 0, cboPocitac.SelectedValue, "").ToString, _
             IIf(txtPopisObsahuje.Text <> "", txtPopisObsahuje.Text, "").ToString)
            .Focus()
        End With

    End Sub

    Private Sub NastavHlavicku()

        With dgvUdalosti
            ' Columns are defined by hand and cleared first, so calling this again does not
            ' duplicate them.
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .Columns.Clear()
            Call UiTools.PridejSloupec(dgvUdalosti, "Datum, čas", "DatumCas", 30, DataGridViewContentAlignment.MiddleCenter, True)
            Call UiTools.PridejSloupec(dgvUdalosti, "Uživatel", "Uzivatel", 180, DataGridViewContentAlignment.MiddleCenter, True)
            Call UiTools.PridejSloupec(dgvUdalosti, "Počítač", "Pocitac", 40, DataGridViewContentAlignment.MiddleCenter, True)
            Call UiTools.PridejSloupec(dgvUdalosti, "Typ", "Typ", 60, DataGridViewContentAlignment.MiddleLeft, True)
            Call UiTools.PridejSloupec(dgvUdalosti, "Popis", "Popis", 160, DataGridViewContentAlignment.MiddleLeft, True)
            ' Popis takes the spare width, while the grid-wide AllCells mode sizes the other
            ' columns to their content.
            .Columns("Popis").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .AllowUserToResizeColumns = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            ' Only set the current cell when there is at least one row; an empty result leaves the
            ' grid without one.
            If .Rows.Count > 0 Then
                .CurrentCell = .Rows(0).Cells(0)
            End If
        End With

    End Sub

    Private Sub frmUdalostiSeznam_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Call FormStateSaver.Ulozit(Me)
    End Sub

    Private Sub frmUdalostiSeznam_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Call Business.Helper.ZobrazTema(Me, Me.Name)
    End Sub

    Private Sub frmUdalostiSeznam_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5 : Call NaplnSeznamUdalosti()
        End Select
    End Sub

    Private Sub frmUdalostiSeznam_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        dgvUdalosti.BackgroundColor = Color.FromArgb(IRE.Business.Nastaveni.Lokalni.GridBackColor)

        ' The default range covers the last 14 days up to now.
        dtpOd.Value = DateAdd(DateInterval.Day, -14, Now)
        dtpDo.Value = Now
        cboUzivatel.DataSource = Business.UdalostList.DejSeznamUzivateluUdalosti(True)
        cboPocitac.DataSource = Business.UdalostList.DejSeznamPocitacuUdalosti(True)
        cboTypUdalosti.DataSource = [Enum].GetValues(GetType(IRE.Business.Udalost.ETypUdalosti))
        ' The grid is filled before the columns are built, so the first row can be selected as the
        ' current cell.
        Call NaplnSeznamUdalosti()
        Call NastavHlavicku()
    End Sub

    Private Sub _KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles dtpOd.KeyPress, dtpDo.KeyPress, cboUzivatel.KeyPress, cboPocitac.KeyPress, cboTypUdalosti.KeyPress
        ' Enter acts like Tab in the filter controls and moves focus to the next control.
        If e.KeyChar = CChar(Chr(13)) Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub cbo_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles cboUzivatel.SelectedIndexChanged, cboTypUdalosti.SelectedIndexChanged, cboPocitac.SelectedIndexChanged
        ' While the form is loading and not yet visible, CanFocus is false, so setting the combo
        ' data sources does not reload the list.
        If dgvUdalosti.CanFocus Then Call NaplnSeznamUdalosti()
    End Sub

    Private Sub txtPopisObsahuje_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtPopisObsahuje.KeyPress
        If e.KeyChar = CChar(Chr(13)) Then
            ' Enter in the description filter is what applies it; typing alone does not reload.
            Call NaplnSeznamUdalosti()
        End If
    End Sub

    Private Sub txtPopisObsahuje_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtPopisObsahuje.GotFocus, txtPopisObsahuje.Enter, txtPopisObsahuje.Click
        ' Selecting all the text on focus or click lets a new filter overwrite the old one.
        txtPopisObsahuje.SelectAll()
    End Sub

    Private Sub dgvUdalosti_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvUdalosti.DoubleClick
        ' Double-click shows the row's bound event in a message box; a missing row or bound item
        ' does nothing.
        If dgvUdalosti.CurrentRow IsNot Nothing Then
            Dim u As Business.Udalost = CType(dgvUdalosti.CurrentRow.DataBoundItem, Business.Udalost)
            If u IsNot Nothing Then
                With u
                    MsgBox("Uživatelem <" & .Uzivatel & "> na počítači <" & .Pocitac & ">" & vbNewLine & _
                            " byla dne " & .DatumCas & vbNewLine & _
                            "vyvolána událost:" & vbNewLine & vbNewLine & _
                            .Popis, MsgBoxStyle.Information, "Info o události")
                End With
            End If
        End If
    End Sub

    Private Sub dtpOdDo_ValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dtpDo.ValueChanged, dtpOd.ValueChanged
        ' The end date is never allowed before the start date. For example, with Od on the 10th
        ' and Do on the 5th, Do becomes the 10th. That assignment fires this handler again, and
        ' then the check passes.
        If dtpDo.Value < dtpOd.Value Then
            dtpDo.Value = dtpOd.Value
        End If
        If dgvUdalosti.CanFocus Then Call NaplnSeznamUdalosti()
    End Sub

    Private Sub dgvUdalosti_RowsAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsAddedEventArgs) Handles dgvUdalosti.RowsAdded
        ' The position label is refreshed whenever rows are added, removed or the selection
        ' changes.
        lblPoziceUdalosti.Text = UiTools.DejPoziciRadku(dgvUdalosti, "pozice")
    End Sub

    Private Sub dgvUdalosti_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles dgvUdalosti.RowsRemoved
        lblPoziceUdalosti.Text = UiTools.DejPoziciRadku(dgvUdalosti, "pozice")
    End Sub

    Private Sub dgvUdalosti_SelectionChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles dgvUdalosti.SelectionChanged
        lblPoziceUdalosti.Text = UiTools.DejPoziciRadku(dgvUdalosti, "pozice")
    End Sub
End Class
