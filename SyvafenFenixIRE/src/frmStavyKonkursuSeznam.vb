' Shows the StavKonkursu records returned by StavKonkursuList.DejSeznamStavuKonkursu in a grid,
' tinting each row with the item's BarvaPozadi and copying the current row's Id, Stav and Popis
' into text boxes. Loading binds the data and builds three columns, each completed binding
' triggers the row coloring, and selection changes refresh the detail fields. The position label
' is refreshed on load, activation and every selection change.
Imports Syvafen.Fenix.IRE.Business
Imports Syvafen.Fenix.SpolecneKlient

Public Class frmStavyKonkursuSeznam

    ''' <summary>
    ''' Holds the item of the most recent current row; it keeps its old value when the grid has no
    ''' current row.
    ''' </summary>
    Private _sk As StavKonkursu

    Private Sub ObarviStavy()
        For Each kk As DataGridViewRow In dgvStavyKonkursu.Rows
            ' The cast expects every bound item to be a StavKonkursu; any other item type throws
            ' InvalidCastException here.
            kk.DefaultCellStyle.BackColor = DirectCast(kk.DataBoundItem, StavKonkursu).BarvaPozadi
        Next
        Refresh()
    End Sub

    Private Sub btnZavrit_Click(sender As Object, e As EventArgs) Handles btnZavrit.Click
        ' Closing via this button always reports Cancel to the caller.
        DialogResult = System.Windows.Forms.DialogResult.Cancel
        Close()
    End Sub

    ''' <summary>
    ''' Coloring runs after binding completes, so every bound row already exists when its back color
    ''' is set.
    ''' </summary>
    Private Sub dgvStavyKonkursu_DataBindingComplete(sender As Object, e As DataGridViewBindingCompleteEventArgs) Handles dgvStavyKonkursu.DataBindingComplete
        ObarviStavy()
    End Sub

    Private Sub dgvStavyKonkursu_SelectionChanged(sender As Object, e As EventArgs) Handles dgvStavyKonkursu.SelectionChanged
        lblPocet.Text = UiTools.DejPoziciRadku(dgvStavyKonkursu, "")
        ' With no current row the text boxes keep their previous contents rather than being
        ' cleared.
        If dgvStavyKonkursu.CurrentRow IsNot Nothing Then
            _sk = DirectCast(dgvStavyKonkursu.CurrentRow.DataBoundItem, StavKonkursu)
            If _sk IsNot Nothing Then
                txtId.Text = _sk.Id.ToString()
                txtStav.Text = _sk.Stav
                txtPopis.Text = _sk.Popis
            Else
                txtId.Text = ""
                txtStav.Text = ""
                txtPopis.Text = ""
            End If
        End If

    End Sub

    Private Sub frmStavyKonkursuSeznam_Activated(sender As Object, e As EventArgs) Handles Me.Activated
        lblPocet.Text = UiTools.DejPoziciRadku(dgvStavyKonkursu, "")
    End Sub

    Private Sub frmStavyKonkursuSeznam_HelpRequested(sender As Object, hlpevent As Windows.Forms.HelpEventArgs) Handles Me.HelpRequested
        Helper.ZobrazTema(Me, Name)
    End Sub

    Private Sub frmStavyKonkursuSeznam_Load(sender As Object, e As EventArgs) Handles Me.Load
        With dgvStavyKonkursu
            ' Setting DataSource before AutoGenerateColumns is False can produce generated
            ' columns, which Columns.Clear below removes before the three defined ones are added.
            .DataSource = StavKonkursuList.DejSeznamStavuKonkursu()

            .AutoGenerateColumns = False
            .RowHeadersVisible = False

            .Columns.Clear()
            UiTools.PridejSloupec(dgvStavyKonkursu, "Id", "Id", 200, DataGridViewContentAlignment.MiddleCenter, True)
            UiTools.PridejSloupec(dgvStavyKonkursu, "Stav", "Stav", 200, DataGridViewContentAlignment.MiddleLeft, True)
            UiTools.PridejSloupec(dgvStavyKonkursu, "Popis", "Popis", 400, DataGridViewContentAlignment.MiddleLeft, True)

            ' Popis takes the remaining width, while the grid-wide AllCells mode sizes the other
            ' columns to their content.
            .Columns("Popis").AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            .AllowUserToResizeColumns = True

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
        End With
        lblPocet.Text = UiTools.DejPoziciRadku(dgvStavyKonkursu, "")
    End Sub

End Class
