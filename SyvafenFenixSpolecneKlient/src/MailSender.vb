Imports System.Net
Imports System.Net.Mail

''' <summary>
''' Odesílání e-mailů přes SMTP. Nastavení SMTP je globální nastavení v databázi (sau_uziv_nast,
''' klíče SMTP_*) přes ConnectionKeeper; ConfigureMail ho upraví v dialogu.
''' </summary>
Public Class MailSender
    ''' <summary>
    ''' Copied to each message, so telo is sent as HTML only when this is set.
    ''' </summary>
    Public Property IsMessageBodyHtml As Boolean = False

    ''' <summary>
    ''' Sets the row order in the ConfigureMail dialog; each key is also the TextBox name used when
    ''' saving.
    ''' </summary>
    Private Shared ReadOnly Klice As String() = {"SMTP_Server", "SMTP_Port", "SMTP_Odesilatel", "SMTP_Login", "SMTP_Heslo", "SMTP_SSL"}

    ''' <summary>
    ''' Each call opens its own database query, so SendMail sees current settings without any
    ''' caching.
    ''' </summary>
    Private Function Nastaveni(ByVal klic As String, Optional ByVal defValue As String = "") As String
        Return SauUzivNastaveni.GetGlobal(ConnectionKeeper.ConnString, klic, defValue)
    End Function

    ''' <summary>
    ''' Odešle zprávu; adresy lze oddělit čárkou nebo středníkem. Chybu vrací v errMsg a False.
    ''' </summary>
    Public Function SendMail(ByVal komu As String, ByVal kopie As String, ByVal skrytaKopie As String, ByVal predmet As String,
                             ByVal telo As String, ByRef errMsg As String) As Boolean
        Try
            Using zprava As New MailMessage()
                ' An empty or malformed sender setting throws here and ends in errMsg.
                zprava.From = New MailAddress(Nastaveni("SMTP_Odesilatel"))
                PridejAdresy(zprava.To, komu)
                PridejAdresy(zprava.CC, kopie)
                PridejAdresy(zprava.Bcc, skrytaKopie)
                zprava.Subject = predmet
                zprava.Body = telo
                zprava.IsBodyHtml = IsMessageBodyHtml
                ' Val reads only leading digits, so "587 tls" gives 587 and text without digits
                ' gives 0. The default 25 applies only when the setting is absent.
                Using smtp As New SmtpClient(Nastaveni("SMTP_Server"), CInt(Val(Nastaveni("SMTP_Port", "25"))))
                    ' SSL is on only for the exact text "1".
                    smtp.EnableSsl = (Nastaveni("SMTP_SSL", "0") = "1")
                    ' Credentials are attached only when a login is stored; otherwise the message
                    ' is sent without them.
                    If Nastaveni("SMTP_Login") <> "" Then smtp.Credentials = New NetworkCredential(Nastaveni("SMTP_Login"), Nastaveni("SMTP_Heslo"))
                    smtp.Send(zprava)
                End Using
            End Using
            errMsg = ""
            Return True
        Catch ex As Exception
            ' Any failure is turned into False with the exception message, whether it comes from
            ' reading settings, parsing an address or sending.
            errMsg = ex.Message
            Return False
        End Try
    End Function

    Private Shared Sub PridejAdresy(ByVal kolekce As MailAddressCollection, ByVal adresy As String)
        If String.IsNullOrEmpty(adresy) Then Return
        For Each a As String In adresy.Split({","c, ";"c}, StringSplitOptions.RemoveEmptyEntries)
            If a.Trim() <> "" Then kolekce.Add(a.Trim())
        Next
    End Sub

    ''' <summary>
    ''' Dialog s nastavením SMTP; OK uloží hodnoty do databáze.
    ''' </summary>
    Public Sub ConfigureMail()
        Using frm As New Form With {.Text = "Nastavení odesílání e-mailů", .StartPosition = FormStartPosition.CenterParent,
                                    .Width = 420, .Height = 260, .FormBorderStyle = FormBorderStyle.FixedDialog}
            Dim pole As New List(Of TextBox)
            For i As Integer = 0 To Klice.Length - 1
                ' Substring(5) removes the "SMTP_" prefix, so the label reads e.g. "Server".
                frm.Controls.Add(New Label With {.Text = Klice(i).Substring(5), .Left = 10, .Top = 12 + i * 28, .Width = 110})
                ' Rows are 28 px apart, so the sixth box starts at 150, above the buttons at 180.
                Dim txt As New TextBox With {.Text = Nastaveni(Klice(i)), .Left = 130, .Top = 10 + i * 28, .Width = 260, .Name = Klice(i)}
                If Klice(i) = "SMTP_Heslo" Then txt.UseSystemPasswordChar = True
                pole.Add(txt)
                frm.Controls.Add(txt)
            Next
            Dim btnOK As New Button With {.Text = "Uložit", .Left = 230, .Top = 180, .DialogResult = DialogResult.OK}
            Dim btnZrusit As New Button With {.Text = "Zrušit", .Left = 315, .Top = 180, .DialogResult = DialogResult.Cancel}
            frm.Controls.Add(btnOK)
            frm.Controls.Add(btnZrusit)
            frm.AcceptButton = btnOK
            frm.CancelButton = btnZrusit
            ' On OK all six values are written, including unchanged ones; SetGlobal updates each
            ' row or inserts it.
            If frm.ShowDialog() = DialogResult.OK Then
                For Each txt As TextBox In pole
                    SauUzivNastaveni.SetGlobal(ConnectionKeeper.ConnString, txt.Name, txt.Text)
                Next
            End If
        End Using
    End Sub
End Class
