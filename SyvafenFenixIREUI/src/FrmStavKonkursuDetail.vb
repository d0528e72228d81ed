' Shows one StavKonkursu record in a dialog. The constructor loads it by its integer key, fills
' the Id, Stav and Popis boxes and colours the Stav box, and help opens the topic keyed by the
' form's name.
Imports Syvafen.Fenix.IRE.Business.Helper

Public Class FrmStavKonkursuDetail
    Private ReadOnly _stavKonkursu As Business.StavKonkursu

    Public Sub New(ByVal vStavKonkursu As Integer)
        InitializeComponent()

        Me.StartPosition = FormStartPosition.CenterParent

        'Podle vb.net component inspektor dava pozor na instancovani tridy
        _stavKonkursu = New Business.StavKonkursu(vStavKonkursu)

        'Objekt je instancovan
        If Not _stavKonkursu Is Nothing Then
            With _stavKonkursu
                txtId.Text = .Id.ToString
                txtStav.Text = .Stav
                txtPopis.Text = .Popis
            End With
        End If

        ' The colour comes from the shared method using the same key, so it is set even when the
        ' object check above fails.
        txtStav.BackColor = Business.StavKonkursu.DejBarvuPozadiStavu(vStavKonkursu)
    End Sub

    Private Sub btnClose_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnClose.Click
        ' Setting DialogResult closes a form shown with ShowDialog and returns Cancel to the
        ' caller.
        Me.DialogResult = DialogResult.Cancel
    End Sub

    Private Sub frmStavKonkursuDetail_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
        btnClose.Focus()
        ' Runs on every activation, not only the first.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub frmStavKonkursuDetail_HelpRequested(ByVal sender As Object, ByVal hlpevent As System.Windows.Forms.HelpEventArgs) Handles MyBase.HelpRequested
        ZobrazTema(Me, Me.Name)
    End Sub
End Class
