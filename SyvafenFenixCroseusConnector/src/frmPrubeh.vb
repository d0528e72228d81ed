''' <summary>
''' Okno "probíhá …" po dobu čekání na odpověď webové služby (nemodální).
''' </summary>
Public Class frmPrubeh
    Inherits Form

    Public lblText As New Label With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleCenter, .Dock = DockStyle.Fill}

    Public Sub New()
        FormBorderStyle = FormBorderStyle.FixedToolWindow
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(360, 70)
        TopMost = True
        Controls.Add(lblText)
    End Sub

    Public Sub Initialize(ByVal titulek As String, ByVal text As String)
        Me.Text = titulek
        lblText.Text = text
        ' `Refresh` paints the window immediately, because the caller then blocks on a synchronous
        ' web request.
        Show()
        Refresh()
    End Sub

    ''' <summary>
    ''' Hides rather than closes, so `Connector` can reuse the same instance for later calls.
    ''' </summary>
    Public Sub StopPruheb()
        Hide()
    End Sub
End Class
