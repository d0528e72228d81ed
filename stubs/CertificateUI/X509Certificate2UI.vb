' Stand-in for System.Security.Cryptography.X509Certificates.X509Certificate2UI, whose dialogs Mono
' does not implement. It stands in the global namespace, so code that imports the framework's
' namespace binds to it unchanged. DisplayCertificate shows the certificate's details in a plain
' WinForms dialog.
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms

Public NotInheritable Class X509Certificate2UI

    Public Shared Sub DisplayCertificate(certificate As X509Certificate2)
        Using dlg As New Form With {.Text = "Certifikát", .Width = 560, .Height = 320, .StartPosition = FormStartPosition.CenterScreen, .MinimizeBox = False, .MaximizeBox = False}
            Dim detail As New TextBox With {.Name = "txtDetail", .Multiline = True, .ReadOnly = True, .Dock = DockStyle.Fill, .ScrollBars = ScrollBars.Vertical,
                .Text = String.Join(Environment.NewLine, {"Vydáno pro: " & certificate.Subject, "Vydal: " & certificate.Issuer,
                        "Platnost od: " & certificate.NotBefore.ToString(), "Platnost do: " & certificate.NotAfter.ToString(),
                        "Sériové číslo: " & certificate.SerialNumber, "Algoritmus podpisu: " & certificate.SignatureAlgorithm.FriendlyName,
                        "Kryptografický otisk: " & certificate.Thumbprint})}
            Dim ok As New Button With {.Text = "OK", .Dock = DockStyle.Bottom, .DialogResult = DialogResult.OK}
            dlg.Controls.Add(detail)
            dlg.Controls.Add(ok)
            dlg.AcceptButton = ok
            dlg.ShowDialog()
        End Using
    End Sub

End Class
