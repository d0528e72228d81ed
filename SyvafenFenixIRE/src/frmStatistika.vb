' Shows a statistics dialog with the last update time and three counts, all read from a fresh
' Statistika object. Both the form's load and the refresh button call Reload, which replaces the
' stat field and rewrites the four text boxes. The close button ends the dialog with Cancel.
Imports Syvafen.Fenix.IRE.Business

Public Class frmStatistika

#Region "Konstanty"

    Private Const DATUM_CAS_FMT As String = "dd.MM.yyyy HH:mm"
    Private Const POCET_FMT As String = "# ### ### ### ### ##0"

#End Region

#Region "Private promenne"

    Private stat As Statistika

#End Region

#Region "Private metody"

    Private Sub Reload()
        Me.Cursor = Cursors.WaitCursor
        ' A new instance on every call, so refreshing re-reads the figures instead of reusing the
        ' old object.
        stat = New Statistika
        With stat
            Me.txtDatPoslAkt.Text = Format(.DatumPosledniAktualizace, DATUM_CAS_FMT)
            Me.txtPocetOsob.Text = .PocetOsob.ToString(POCET_FMT)
            Me.txtPocetUdalosti.Text = .PocetUdalosti.ToString(POCET_FMT)
            Me.txtPocetUnikIc.Text = .PocetUnikatnichDluzniku.ToString(POCET_FMT)
        End With
        Me.Cursor = Cursors.Default
    End Sub

#End Region

#Region "Udalosti formu"

    Private Sub frmStatistika_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Reload()
    End Sub

    Private Sub btnZavrit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnZavrit.Click
        ' Setting DialogResult closes the form when it was shown modally.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
    End Sub

    Private Sub btnAktualizovat_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAktualizovat.Click
        Reload()
    End Sub

#End Region

End Class
