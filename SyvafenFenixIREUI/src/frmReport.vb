''' <summary>
''' A form hosting a report viewer that renders its report when loaded.
''' </summary>
Public Class frmReport

    Public Sub New()
        ' Tento kód volá Návrhář.
        InitializeComponent()
    End Sub

    Private Sub frmReport_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        rptViewer.RefreshReport()
    End Sub

End Class
