''' <summary>
''' Asks for the password that protects a certificate stored in the DB under a key; KontrolaOK
''' becomes True when it matches the stored (encrypted) password.
''' </summary>
Public Class frmKontrolaHesla
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Stays False when the dialog is closed through Storno, Esc or the window frame. Callers read
    ''' it after ShowDialog returns.
    ''' </summary>
    Friend KontrolaOK As Boolean = False
    Private _Klic As String
    Private WithEvents txtHeslo As New TextBox With {.UseSystemPasswordChar = True, .Left = 12, .Top = 32, .Width = 260}
    Private WithEvents btnOK As New Button With {.Text = "OK", .Left = 116, .Top = 64, .Width = 75}
    ''' <summary>
    ''' Its DialogResult of Cancel closes the modal dialog by itself, with no click handler.
    ''' </summary>
    Private WithEvents btnStorno As New Button With {.Text = "Storno", .Left = 197, .Top = 64, .Width = 75, .DialogResult = DialogResult.Cancel}

    Friend Sub New(klic As String)
        _Klic = klic
        Text = "Kontrola hesla certifikátu"
        FormBorderStyle = FormBorderStyle.FixedDialog
        StartPosition = FormStartPosition.CenterScreen
        MaximizeBox = False : MinimizeBox = False
        ClientSize = New Drawing.Size(284, 100)
        Controls.Add(New Label With {.Text = "Heslo certifikátu '" & klic & "':", .Left = 12, .Top = 12, .AutoSize = True})
        Controls.AddRange({txtHeslo, btnOK, btnStorno})
        AcceptButton = btnOK : CancelButton = btnStorno
    End Sub

    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' Each click reads the stored password for _Klic from the database, decrypts it, and
        ' compares it with the typed text.
        KontrolaOK = txtHeslo.Text = Sifrator.DecryptPwd(Singner.DejHesloCertifikatuDb(_Klic))
        If Not KontrolaOK Then
            MsgBox("Zadané heslo není správné.", MsgBoxStyle.Exclamation, "Pozor")
            txtHeslo.SelectAll()
            Return
        End If
        ' Only a match sets DialogResult, which closes the dialog. On a mismatch the early Return
        ' keeps the dialog open with the text selected for retyping.
        DialogResult = DialogResult.OK
    End Sub

End Class
