' Lists duplicate ICO entries and, whenever the selection moves, loads the matching Eksub records
' into a second grid. The ICO comes from the first cell of the selected row and is converted to
' Decimal. If no row is current, -1 is passed instead.
Imports Syvafen.Fenix.GreenConnector

Public Class frmDuplicitniIca

    Public Sub New(ByVal dupIc As List(Of DuplicitniIco))
        InitializeComponent()

        dgvDuplicitniIca.DataSource = dupIc
    End Sub

    Private Sub ZobrazitEksuby()
        Me.Cursor = Cursors.WaitCursor
        If dgvDuplicitniIca.CurrentRow IsNot Nothing Then
            dgvEksuby.DataSource = EksubFxList.DejEksubyProIco(CDec(dgvDuplicitniIca.CurrentRow.Cells(0).Value))
        Else
            dgvEksuby.DataSource = EksubFxList.DejEksubyProIco(-1D)
        End If
        HlavickaEksubu()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub HlavickaEksubu()
        With dgvEksuby
            .AutoGenerateColumns = False
            .RowHeadersVisible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            ' Runs on every selection change, so the columns are cleared first to keep them from
            ' piling up.
            .Columns.Clear()

            UiTools.PridejSloupec(dgvEksuby, "Id", "Id", 30, DataGridViewContentAlignment.MiddleCenter)
            UiTools.PridejSloupec(dgvEksuby, "IČO", "Ico", 60, DataGridViewContentAlignment.MiddleCenter)
            UiTools.PridejSloupec(dgvEksuby, "Název", "Nazev", 80, DataGridViewContentAlignment.MiddleLeft)

            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.AllCells
            ' Index 2 is the Název column, which fills whatever width the auto-sized Id and IČO
            ' columns leave.
            .Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        End With
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes the form when it is shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub dgvDuplicitniIca_SelectionChanged(sender As Object, e As EventArgs) Handles dgvDuplicitniIca.SelectionChanged
        ZobrazitEksuby()
    End Sub
End Class
