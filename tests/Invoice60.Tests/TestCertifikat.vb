Imports System.Diagnostics
Imports System.IO
Imports System.Linq
Imports System.Security.Cryptography.X509Certificates

' Makes a self-signed signing certificate with its private key (openssl) and imports it into the
' current user's personal store, where Podepisovac picks it. Mono keeps store keys apart from the
' certificates; its certmgr puts the key where the store looks for it.
Public Module TestCertifikat

    Public Function VytvorAImportuj(adresar As String) As X509Certificate2
        ' Mono's store now and then does not read an imported key back (key=False); a new key is made then.
        For pokus = 1 To 5
            Dim cert = Importuj(adresar)
            Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
            store.Open(OpenFlags.ReadOnly)
            Dim sKlicem = store.Certificates.Find(X509FindType.FindByThumbprint, cert.Thumbprint, False).Cast(Of X509Certificate2)().Any(Function(c) c.HasPrivateKey)
            store.Close()
            If sKlicem Then Return cert
            Odstran(cert)
        Next
        Throw New Exception("Testovací certifikát se nepodařilo importovat s klíčem.")
    End Function

    Private Function Importuj(adresar As String) As X509Certificate2
        Dim klic = Path.Combine(adresar, "k.pem"), crt = Path.Combine(adresar, "c.pem"), pfx = Path.Combine(adresar, "t.pfx")
        Spust("openssl", $"req -x509 -newkey rsa:2048 -nodes -keyout ""{klic}"" -out ""{crt}"" -days 2 -subj ""/CN=Fenix test podpisu""")
        Spust("openssl", $"pkcs12 -export -inkey ""{klic}"" -in ""{crt}"" -out ""{pfx}"" -passout pass:test -certpbe PBE-SHA1-3DES -keypbe PBE-SHA1-3DES -macalg sha1")
        Dim cert As New X509Certificate2(pfx, "test", X509KeyStorageFlags.PersistKeySet Or X509KeyStorageFlags.Exportable)
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadWrite)
        store.Add(cert)
        store.Close()
        If Type.GetType("Mono.Runtime") IsNot Nothing Then Spust("certmgr", $"-importKey -c -p test My ""{pfx}""")
        Return cert
    End Function

    Public Sub Odstran(cert As X509Certificate2)
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadWrite)
        store.Remove(cert)
        store.Close()
    End Sub

    Private Sub Spust(program As String, argumenty As String)
        Dim psi As New ProcessStartInfo(program, argumenty) With {.UseShellExecute = False, .RedirectStandardOutput = True, .RedirectStandardError = True}
        Using p = Process.Start(psi)
            Dim chyba = p.StandardError.ReadToEndAsync()
            p.StandardOutput.ReadToEnd()
            p.WaitForExit()
            If p.ExitCode <> 0 Then Throw New Exception(program & " " & argumenty & ": " & chyba.Result)
        End Using
    End Sub

End Module
