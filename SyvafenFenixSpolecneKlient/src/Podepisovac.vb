Imports System
Imports System.Security.Cryptography.X509Certificates
Imports System.Security.Cryptography.Xml
Imports System.Xml

''' <summary>
''' The maker's own shared code, written again from its callers (019, 033, 049, 062, 071): picks
''' the signing certificate from the current user's personal store and signs an XML document with
''' an enveloped XML signature.
''' </summary>
Public Class Podepisovac

    ''' <summary>
    ''' Offers the current user's valid certificates that hold a private key and returns the one
    ''' chosen, or Nothing when there is none or the user cancels. On Windows the system picker
    ''' shows <paramref name="aVyzva"/>; where that picker does not exist (Mono) the first such
    ''' certificate of the store is taken.
    ''' </summary>
    Public Shared Function VyberCertifikatProPodepsani(ByVal aVyzva As String) As X509Certificate2
        Dim store As New X509Store(StoreName.My, StoreLocation.CurrentUser)
        store.Open(OpenFlags.ReadOnly)
        Try
            Dim nabidka As New X509Certificate2Collection
            For Each cert As X509Certificate2 In store.Certificates.Find(X509FindType.FindByTimeValid, DateTime.Now, False)
                If cert.HasPrivateKey Then nabidka.Add(cert)
            Next
            If nabidka.Count = 0 Then Return Nothing
            If Type.GetType("Mono.Runtime") Is Nothing Then
                Dim vybrane As X509Certificate2Collection = X509Certificate2UI.SelectFromCollection(nabidka, "Certifikát", aVyzva, X509SelectionFlag.SingleSelection)
                If vybrane.Count = 0 Then Return Nothing
                Return vybrane(0)
            End If
            Return nabidka(0)
        Finally
            store.Close()
        End Try
    End Function

    ''' <summary>
    ''' Signs <paramref name="aDokument"/> with the certificate's private key (RSA-SHA256, enveloped
    ''' signature over the whole document, the certificate in KeyInfo) and appends the ds:Signature
    ''' to the first element named <paramref name="aKorenovyElement"/>. Returns the signed document.
    ''' </summary>
    Public Shared Function PodepsatInvoice(ByVal aDokument As XmlDocument, ByVal aCertifikat As X509Certificate2, ByVal aKorenovyElement As String) As XmlDocument
        Dim koren As XmlElement = CType(aDokument.GetElementsByTagName(aKorenovyElement)(0), XmlElement)
        If koren Is Nothing Then
            Throw New ArgumentException("Dokument nemá element " & aKorenovyElement & ".")
        End If
        Dim podpis As New SignedXml(aDokument)
        podpis.SigningKey = aCertifikat.GetRSAPrivateKey()
        podpis.SignedInfo.SignatureMethod = SignedXml.XmlDsigRSASHA256Url
        Dim odkaz As New Reference("")
        odkaz.DigestMethod = SignedXml.XmlDsigSHA256Url
        odkaz.AddTransform(New XmlDsigEnvelopedSignatureTransform())
        podpis.AddReference(odkaz)
        podpis.KeyInfo = New KeyInfo()
        podpis.KeyInfo.AddClause(New KeyInfoX509Data(aCertifikat))
        podpis.ComputeSignature()
        koren.AppendChild(aDokument.ImportNode(podpis.GetXml(), True))
        Return aDokument
    End Function

End Class
