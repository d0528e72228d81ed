''' <summary>
''' Průběh synchronizace: co se děje, u kterého záznamu a kolik procent je hotovo.
''' </summary>
Public Class frmProgress
    Inherits Form

    Public lblText As New Label With {.AutoSize = False}
    Public lblDetail As New Label With {.AutoSize = False}
    Public pgb As New ProgressBar With {.Minimum = 0, .Maximum = 100}

    Public Sub New()
        Text = "Průběh synchronizace"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(420, 100)
        lblText.SetBounds(12, 10, 396, 20)
        lblDetail.SetBounds(12, 35, 396, 20)
        pgb.SetBounds(12, 65, 396, 20)
        Controls.AddRange({lblText, lblDetail, pgb})
    End Sub

    Public Sub Zobraz(ByVal text As String, ByVal detail As String, ByVal procenta As Integer)
        lblText.Text = text
        lblDetail.Text = detail
        ' Clamped because assigning a value outside Minimum..Maximum throws. For example, 130
        ' shows 100 and -5 shows 0.
        pgb.Value = Math.Min(Math.Max(procenta, 0), 100)
        ' Repaints at once, so the labels and bar update even while the caller keeps the UI thread
        ' busy with synchronisation.
        Refresh()
    End Sub
End Class
