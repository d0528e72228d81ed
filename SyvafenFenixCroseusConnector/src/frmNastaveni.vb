''' <summary>
''' Nastavení schvalování Croseus pro IČO majitele: adresa webové služby, přihlášení, zapnutí.
''' </summary>
Public Class frmNastaveni
    Inherits Form

    ''' <summary>
    ''' The fields are public so `Connector` can fill and read them directly. The password box masks
    ''' what is typed.
    ''' </summary>
    Public txtUrl As New TextBox, txtLogin As New TextBox, txtHeslo As New TextBox With {.UseSystemPasswordChar = True}
    Public chkUseCros As New CheckBox With {.Text = "Používat schvalování Croseus"}
    ''' <summary>
    ''' Each button's `DialogResult` closes the dialog with that result, so `ShowDialog` returns OK
    ''' only through OK or Enter (`AcceptButton`).
    ''' </summary>
    Public btnOk As New Button With {.Text = "OK", .DialogResult = DialogResult.OK}
    Public btnStorno As New Button With {.Text = "Storno", .DialogResult = DialogResult.Cancel}

    Public Sub New(ByVal icoMajitele As Double)
        Text = "Konfigurace schvalování Croseus - IČO majitele " & icoMajitele.ToString()
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        ClientSize = New Size(460, 170)
        ' Rows advance 30 pixels at a time, so the text boxes sit at 12, 42 and 72 and the
        ' checkbox at 102. Labels are moved 3 pixels lower to line up with the text inside each
        ' box.
        Dim y As Integer = 12
        For Each p In {New KeyValuePair(Of String, TextBox)("Adresa služby", txtUrl), New KeyValuePair(Of String, TextBox)("Uživatel", txtLogin),
                       New KeyValuePair(Of String, TextBox)("Heslo", txtHeslo)}
            Controls.Add(New Label With {.Text = p.Key, .Left = 12, .Top = y + 3, .Width = 100})
            p.Value.SetBounds(115, y, 330, 22)
            Controls.Add(p.Value)
            y += 30
        Next
        chkUseCros.SetBounds(115, y, 330, 22)
        btnOk.SetBounds(280, 135, 80, 26)
        btnStorno.SetBounds(365, 135, 80, 26)
        Controls.AddRange({chkUseCros, btnOk, btnStorno})
        AcceptButton = btnOk
        CancelButton = btnStorno
    End Sub
End Class
