Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml
Imports Syvafen.Fenix.Invoice
Imports Xunit

''' <summary>
''' xUnit makes one instance per test, so each test gets its own temporary directory, removed with
''' all its contents in Dispose.
''' </summary>
Public Class InvoiceTests
    Implements IDisposable

    ''' <summary>
    ''' Format "N" gives 32 hex digits without hyphens, so parallel or repeated runs never share a
    ''' directory.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "inv5-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' Builds a minimal invoice with one line (100 without tax, 121 with tax) and a matching total
    ''' of 121, and saves it under jmeno. Passing Nothing as id is how the validation test gets a
    ''' bad file.
    ''' </summary>
    Private Function Uloz(id As String, jmeno As String) As String
        Dim inv As New Invoice()
        inv.DocumentType = DocumentTypeType.Item1
        inv.ID = id
        inv.UUID = inv.NewGuid(True)
        inv.IssueDate = New Date(2025, 3, 1)
        Dim radek As New InvoiceLineType With {.ID = "1", .LineExtensionAmount = 100, .LineExtensionAmountTaxInclusive = 121}
        radek.Item = New ItemType With {.Description = "Lavice"}
        inv.InvoiceLineTypeAdd(radek)
        inv.LegalMonetaryTotal = New LegalMonetaryTotalType With {.TaxInclusiveAmount = 121}
        Dim zprava As String = ""
        ' The save reports its reason in zprava, which becomes the assert's failure message.
        Assert.True(inv.UlozDoSouboruXML(_dir, jmeno, zprava), zprava)
        Return Path.Combine(_dir, jmeno)
    End Function

    <Fact>
    Public Sub Invoice_saved_and_loaded_keeps_its_data()
        Dim nactena = New Invoice().NactiZeSouboruXML(Uloz("FV-1", "fv1.isdoc"))

        Assert.Equal("FV-1", nactena.ID)
        ' A saved file must report the ISDOC version string 5.3.1 when loaded back.
        Assert.Equal("5.3.1", nactena.GetInvoiceVersionString())
        Assert.Equal(1, nactena.GetLengthInvoiceLineType())
        Assert.Equal("Lavice", nactena.GetItemInvoiceLineType(0).Item.Description)
        Assert.Equal(121.0, nactena.LegalMonetaryTotal.TaxInclusiveAmount)
        ' The raw text must declare the ISDOC invoice namespace as default, not under a prefix.
        Assert.Contains("xmlns=""http://isdoc.cz/namespace/invoice""", File.ReadAllText(Path.Combine(_dir, "fv1.isdoc")))
    End Sub

    <Fact>
    Public Sub Validation_passes_a_good_file_and_lists_what_a_bad_one_lacks()
        Dim xsd = Path.Combine(_dir, "isdoc5-test.xsd")
        ' The schema requires DocumentType and then ID and skips the rest, so only a missing or
        ' misplaced ID can fail a file made by Uloz.
        File.WriteAllText(xsd,
            "<xs:schema xmlns:xs='http://www.w3.org/2001/XMLSchema' targetNamespace='http://isdoc.cz/namespace/invoice' elementFormDefault='qualified'>" &
            "<xs:element name='Invoice'><xs:complexType><xs:sequence>" &
            "<xs:element name='DocumentType' type='xs:string'/><xs:element name='ID' type='xs:string'/>" &
            "<xs:any processContents='skip' minOccurs='0' maxOccurs='unbounded'/>" &
            "</xs:sequence><xs:anyAttribute processContents='skip'/></xs:complexType></xs:element></xs:schema>")
        Dim zprava As String = ""

        Assert.True(New Invoice().ValidaceSouboruXML(Uloz("FV-2", "ok.isdoc"), xsd, zprava), zprava)
        ' zprava is reused, so this call's message replaces the earlier one before the check
        ' below.
        Assert.False(New Invoice().ValidaceSouboruXML(Uloz(Nothing, "bad.isdoc"), xsd, zprava))
        Assert.Contains("byly nalezeny nedostatky", zprava)
    End Sub

    <Fact>
    Public Sub Certifikace_signs_the_file_with_the_users_certificate()
        Dim soubor = Uloz("FV-3", "podpis.isdoc")
        ' Created in the test directory and removed in Finally, even when signing or verifying
        ' fails.
        Dim cert = TestCertifikat.VytvorAImportuj(_dir)
        Try
            Dim chyba As String = ""
            Assert.True(New Invoice().Certifikace(soubor, chyba), chyba)

            Dim doc As New XmlDocument()
            doc.Load(soubor)
            Dim podpis As New SignedXml(doc)
            ' The signature is looked up in the XML-DSig namespace. CheckSignature() without
            ' arguments verifies against the key given in the signature's own KeyInfo.
            podpis.LoadXml(CType(doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
            Assert.True(podpis.CheckSignature())
            ' The added signature element must not stop the file from loading.
            Assert.Equal("FV-3", New Invoice().NactiZeSouboruXML(soubor).ID)
        Finally
            TestCertifikat.Odstran(cert)
        End Try
    End Sub

    <Fact>
    Public Sub Sha1_checksum_of_a_file()
        Dim soubor = Path.Combine(_dir, "abc.txt")
        ' File.WriteAllText writes UTF-8 without a byte order mark, so the file holds exactly the
        ' three bytes "abc".
        File.WriteAllText(soubor, "abc")

        Dim sha1 As New KontrolniSoucetSha1(soubor)
        ' The same digest is expected as Base64 from the constructor and as lowercase hex from the
        ' string method; CompareToSha1 returns 0 when the given Base64 matches.
        Assert.Equal("qZk+NkcGgWq6PiVxeFDCbJzQ2J0=", sha1.SoucetSha1)
        Assert.Equal("a9993e364706816aba3e25717850c26c9cd0d89d", sha1.VytvorSoucetSha1String(soubor))
        Assert.Equal(0, sha1.CompareToSha1("qZk+NkcGgWq6PiVxeFDCbJzQ2J0="))
    End Sub

    <Fact>
    Public Sub File_of_another_ISDOC_version_does_not_load()
        Dim soubor = Path.Combine(_dir, "isdoc6.isdoc")
        File.WriteAllText(soubor, "<Invoice xmlns='http://isdoc.cz/namespace/2013' version='6.0.1'><ID>1</ID></Invoice>")

        ' A file in a namespace other than ISDOC 5's is rejected with an exception rather than
        ' loaded as a partial invoice.
        Assert.Throws(Of InvalidOperationException)(Function() New Invoice().NactiZeSouboruXML(soubor))
    End Sub

    <Fact>
    Public Sub Certifikace_of_a_missing_file_fails_with_the_reason()
        Dim chyba As String = ""
        Assert.False(New Invoice().Certifikace(Path.Combine(_dir, "chybi.isdoc"), chyba))
        ' The reason carries the exception type name, so a caller can tell a missing file from a
        ' signing error.
        Assert.Contains("FileNotFoundException", chyba)
    End Sub

    <Fact>
    Public Sub Line_added_to_a_loaded_invoice_keeps_the_loaded_lines()
        Dim nactena = New Invoice().NactiZeSouboruXML(Uloz("FV-4", "radky.isdoc"))
        nactena.InvoiceLineTypeAdd(New InvoiceLineType With {.ID = "2", .LineExtensionAmount = 50})

        ' The added line is appended to the loaded one, not put in its place.
        Assert.Equal(2, nactena.GetLengthInvoiceLineType())
        Assert.Equal("Lavice", nactena.GetItemInvoiceLineType(0).Item.Description)
    End Sub

    <Fact>
    Public Sub Validation_refuses_a_file_that_is_not_well_formed()
        Dim xsd = Path.Combine(_dir, "isdoc5-min.xsd")
        File.WriteAllText(xsd,
            "<xs:schema xmlns:xs='http://www.w3.org/2001/XMLSchema' targetNamespace='http://isdoc.cz/namespace/invoice' elementFormDefault='qualified'>" &
            "<xs:element name='Invoice'><xs:complexType><xs:sequence><xs:any processContents='skip' minOccurs='0' maxOccurs='unbounded'/></xs:sequence></xs:complexType></xs:element></xs:schema>")
        Dim soubor = Path.Combine(_dir, "rozbity.isdoc")
        ' ID is never closed, so the file is not well-formed XML; the schema allows any content,
        ' so that alone must make validation return False.
        File.WriteAllText(soubor, "<Invoice xmlns='http://isdoc.cz/namespace/invoice'><ID>1</Invoice>")
        Dim zprava As String = ""

        Assert.False(New Invoice().ValidaceSouboruXML(soubor, xsd, zprava))
    End Sub

    <Fact>
    Public Sub Sha1_bytes_belong_to_the_file_asked_for()
        Dim prvni = Path.Combine(_dir, "abc.txt")
        Dim druhy = Path.Combine(_dir, "xyz.txt")
        File.WriteAllText(prvni, "abc")
        File.WriteAllText(druhy, "xyz")
        Dim sha1 As New KontrolniSoucetSha1(prvni)
        ' A digest of the first file is computed first, so the asserts show the later calls are
        ' not tied to it or to the constructor's path.
        sha1.DejPoleBytesServiceProvider(prvni)

        Assert.Equal("ZrJ0F9N+AkxGUmwvbTWKdU/FUvM=", Convert.ToBase64String(sha1.DejPoleBytesServiceProvider(druhy)))
        Assert.Equal("ZrJ0F9N+AkxGUmwvbTWKdU/FUvM=", Convert.ToBase64String(sha1.DejPoleBytesManager(druhy)))
        ' PathFileName follows the last file asked for.
        Assert.Equal(druhy, sha1.PathFileName)
    End Sub

End Class
