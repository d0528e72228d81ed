Imports System.IO

''' <summary>
''' Podepisuje PDF knihovnou SecureBlackbox certifikátem vybraným v dialogu frmVyberBBCertifikat
''' (index certifikátu, místo, autor, důvod a viditelnost podpisu si dialog ukládá do registru).
''' </summary>
Friend Class BlackBoxEnvelope

    ''' <summary>
    ''' Podepíše soubor InFile. Pokud je BezMsgboxu True, dialog se nezobrazí (použije se uložený výběr)
    ''' a chyby se vyhazují jako výjimky.
    ''' </summary>
    Friend Function PodepsatPDFbyBB(ByVal InFile As String, Optional ByVal BezMsgboxu As Boolean = False) As Boolean
        Try
            ' Dialog nastaví licenci knihovny a načte certifikáty z úložiště
            Dim dlg As New frmVyberBBCertifikat
            If Not BezMsgboxu Then
                If dlg.ShowDialog() <> DialogResult.OK Then Return False
            End If

            Dim Uloziste As New SBWinCertStorage.TElWinCertStorage
            Uloziste.SystemStores.Add("MY")
            Dim CertIndex As Integer = Val(Registr.CtiRegFx("bbCertIndex", "0"))
            If CertIndex < 0 Or CertIndex >= Uloziste.Count Then
                Throw New Exception("Vybraný certifikát nebyl v úložišti nalezen")
            End If

            Return PodepsatCertifikatem(InFile, Uloziste.Certificates(CertIndex),
                                        Registr.CtiRegFx("bbMisto", ""), Registr.CtiRegFx("bbAutor", ""),
                                        Registr.CtiRegFx("bbDuvod", ""), Registr.CtiRegFx("bbViditelnyPodpis", "0") = "1")
        Catch ex As Exception
            If BezMsgboxu Then Throw New Exception("Podepsání souboru " & InFile & " se nezdařilo", ex)
            MsgBox("Podepsání souboru se nezdařilo" & vbCrLf & "(soubor: " & InFile & ")" & vbCrLf & vbCrLf & ex.Message, MsgBoxStyle.Exclamation, "Pozor")
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Vloží do souboru InFile podpis certifikátem Cert a soubor přepíše podepsaným.
    ''' </summary>
    Friend Function PodepsatCertifikatem(ByVal InFile As String, ByVal Cert As SBX509.TElX509Certificate, ByVal Misto As String, ByVal Autor As String, ByVal Duvod As String, ByVal Viditelny As Boolean) As Boolean
        Dim Document As New SBPDF.TElPDFDocument
        Dim PublicKeyHandler As New SBPDFSecurity.TElPDFPublicKeySecurityHandler
        Dim CertStorage As New SBCustomCertStorage.TElMemoryCertStorage
        Using fs As New FileStream(InFile, FileMode.Open, FileAccess.ReadWrite)
            Document.Open(fs)
            Try
                Dim Podpis As SBPDF.TElPDFSignature = Document.Signatures(Document.AddSignature())
                Podpis.Handler = PublicKeyHandler
                Podpis.AuthorName = Autor
                Podpis.Location = Misto
                Podpis.Reason = Duvod
                Podpis.Invisible = Not Viditelny
                Podpis.SigningTime = Now.ToUniversalTime()
                CertStorage.Clear()
                CertStorage.Add(Cert, True)
                PublicKeyHandler.CertStorage = CertStorage
                Document.Close(True)
            Catch
                Document.Close(False)
                Throw
            End Try
        End Using
        Return True
    End Function
End Class
