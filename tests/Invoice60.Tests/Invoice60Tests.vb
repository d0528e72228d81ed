Imports System.IO
Imports System.Security.Cryptography.Xml
Imports System.Xml
Imports Syvafen.Fenix.Invoice60
Imports Xunit

''' <summary>
''' Each test gets a fresh instance, so the constructor and Dispose bracket every test with its own
''' temporary folder. Every saved invoice, schema, manifest and certificate file of the test goes
''' into that folder.
''' </summary>
Public Class Invoice60Tests
    Implements IDisposable

    ''' <summary>
    ''' The GUID in format N is 32 hex digits without dashes, which gives each instance its own
    ''' folder name so tests never share or overwrite each other's files.
    ''' </summary>
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "inv60-" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        ' True deletes the folder with everything the test wrote into it; without it Delete fails
        ' on a folder that is not empty.
        Directory.Delete(_dir, True)
    End Sub

    ''' <summary>
    ''' Builds the smallest invoice the tests need: one line whose amounts agree, 100 net plus 21
    ''' tax giving 121 inclusive, the value the load test reads back. Passing Nothing as id gives
    ''' the file that the validation test expects the schema to refuse.
    ''' </summary>
    Private Function NovaFaktura(id As String) As Invoice
        Dim inv As New Invoice()
        inv.DocumentType = DocumentTypeType.Item1
        inv.ID = id
        inv.UUID = inv.NewGuid(True)
        inv.IssueDate = New Date(2025, 3, 1)
        inv.LocalCurrencyCode = "CZK"
        Dim radek As New InvoiceLineType With {.ID = "1", .LineExtensionAmount = 100, .LineExtensionTaxAmount = 21, .LineExtensionAmountTaxInclusive = 121}
        radek.Item = New ItemType With {.Description = "Stůl"}
        inv.InvoiceLineTypeAdd(radek)
        Return inv
    End Function

    ''' <summary>
    ''' Saves through UlozDoSouboruXML, which reports failure by returning False and filling zprava;
    ''' the message becomes the assertion text, so a failed save shows why. Returns the full path so
    ''' the caller can load the file back.
    ''' </summary>
    Private Function Uloz(inv As Invoice, jmeno As String) As String
        Dim soubor = Path.Combine(_dir, jmeno)
        Dim zprava As String = ""
        Assert.True(inv.UlozDoSouboruXML(_dir, jmeno, zprava), zprava)
        Return soubor
    End Function

    ''' <summary>
    ''' Writes a minimal schema for the ISDOC namespace that requires DocumentType followed by ID as
    ''' the first children of Invoice and skips every later element and any attribute. Under it, a
    ''' validation failure can come only from those two elements or from XML that is not well
    ''' formed.
    ''' </summary>
    Private Function Xsd() As String
        Dim soubor = Path.Combine(_dir, "isdoc-test.xsd")
        File.WriteAllText(soubor,
            "<xs:schema xmlns:xs='http://www.w3.org/2001/XMLSchema' targetNamespace='http://isdoc.cz/namespace/2013' elementFormDefault='qualified'>" &
            "<xs:element name='Invoice'><xs:complexType><xs:sequence>" &
            "<xs:element name='DocumentType' type='xs:string'/><xs:element name='ID' type='xs:string'/>" &
            "<xs:any processContents='skip' minOccurs='0' maxOccurs='unbounded'/>" &
            "</xs:sequence><xs:anyAttribute processContents='skip'/></xs:complexType></xs:element></xs:schema>")
        Return soubor
    End Function

    ''' <summary>
    ''' NovaFaktura never sets a version, so the version string read back must come from the save or
    ''' from the Invoice type itself.
    ''' </summary>
    <Fact>
    Public Sub Invoice_saved_and_loaded_keeps_its_data()
        Dim soubor = Uloz(NovaFaktura("FV-1"), "fv1.isdoc")

        Dim nactena = New Invoice().NactiZeSouboruXML(soubor)

        Assert.Equal("FV-1", nactena.ID)
        Assert.Equal("6.0.1", nactena.GetInvoiceVersionString())
        Assert.Equal(1, nactena.GetLengthInvoiceLineType())
        Assert.Equal(121.0, nactena.GetItemInvoiceLineType(0).LineExtensionAmountTaxInclusive)
        Assert.Equal("Stůl", nactena.GetItemInvoiceLineType(0).Item.Description)
    End Sub

    <Fact>
    Public Sub Validation_passes_a_good_file_and_lists_what_a_bad_one_lacks()
        ' The same zprava is reused: after the good file passes, the bad file's call must replace
        ' it with the list of shortcomings that the last two assertions look for.
        Dim dobra = Uloz(NovaFaktura("FV-2"), "ok.isdoc")
        Dim spatna = Uloz(NovaFaktura(Nothing), "bad.isdoc")
        Dim zprava As String = ""

        Assert.True(New Invoice().ValidaceSouboruXML(dobra, Xsd(), zprava), zprava)
        Assert.False(New Invoice().ValidaceSouboruXML(spatna, Xsd(), zprava))
        Assert.Contains("byly nalezeny nedostatky", zprava)
        Assert.Contains("Chyba:", zprava)
    End Sub

    <Fact>
    Public Sub Certifikace_signs_the_file_with_the_users_certificate()
        Dim soubor = Uloz(NovaFaktura("FV-3"), "podpis.isdoc")
        ' The certificate with its private key is put into the current user's personal store,
        ' where Certifikace looks for a signer; the Finally removes it even when an assertion
        ' fails.
        Dim cert = TestCertifikat.VytvorAImportuj(_dir)
        Try
            Dim chyba As String = ""
            Assert.True(New Invoice().Certifikace(soubor, chyba), chyba)

            Dim doc As New XmlDocument()
            doc.Load(soubor)
            Dim podpis As New SignedXml(doc)
            ' The signature is looked up by local name in the XML-DSig namespace; CheckSignature
            ' with no argument verifies against the key information carried in the signature
            ' itself.
            podpis.LoadXml(CType(doc.GetElementsByTagName("Signature", SignedXml.XmlDsigNamespaceUrl)(0), XmlElement))
            Assert.True(podpis.CheckSignature())
            ' Signing must keep Invoice as the root element and leave a file that still loads as
            ' an invoice with its ID.
            Assert.Equal("Invoice", doc.DocumentElement.LocalName)
            Assert.Equal("FV-3", New Invoice().NactiZeSouboruXML(soubor).ID)
        Finally
            TestCertifikat.Odstran(cert)
        End Try
    End Sub

    <Fact>
    Public Sub InfoOProjektu_tells_the_kind_and_version_of_a_file()
        Dim info As New InfoOProjektu()
        Dim isdoc = Uloz(NovaFaktura("FV-4"), "typ.isdoc")
        Dim zprava As String = ""

        ' DatTypSouboruInvoice is given file paths; the UBL and cross-industry samples are named
        ' relative to the working folder, so they must be present in the test run's output folder.
        Assert.Equal(InfoOProjektu.EnXsdInvoiceType.ISDOC6, info.DatTypSouboruInvoice(isdoc))
        Assert.Equal("6.0.1", info.DatVerziSouboruInvoice(isdoc))
        Assert.Equal(InfoOProjektu.EnXsdInvoiceType.InvoiceUBL2_1Type, info.DatTypSouboruInvoice("faktura-ubl.xml"))
        Assert.Equal(InfoOProjektu.EnXsdInvoiceType.InvoiceCrossIndustryD16B, info.DatTypSouboruInvoice("faktura-cii.xml"))
        Assert.True(info.ExistujePodepisovac(zprava))
        ' The version report for the namespace prefix must list the invoice library itself among
        ' the cooperating libraries.
        Assert.Contains("Syvafen.Fenix.Invoice60.dll", info.DatVerzeSpolupracujicichKnihovenDleNamespace("Syvafen.Fenix", True))
    End Sub

    <Fact>
    Public Sub Manifest_for_an_isdocx_package_is_saved_and_loaded()
        Dim m As New manifest()
        Dim zprava As String = ""
        ' VytvorManifest only names the main document; saving takes just the folder and writes a
        ' fixed manifest.xml there, which is why the test reads that name back.
        Assert.True(m.VytvorManifest("faktura.isdoc", zprava))
        Assert.True(m.UlozDoSouboruXML(_dir, zprava), zprava)

        Dim text = File.ReadAllText(Path.Combine(_dir, "manifest.xml"))
        Assert.DoesNotContain("xmlns:xsi", text)
        Assert.Equal("faktura.isdoc", m.NactiZeSouboruXML(Path.Combine(_dir, "manifest.xml")).maindocument.filename)
    End Sub

    <Fact>
    Public Sub Checksums_of_a_file()
        Dim soubor = Path.Combine(_dir, "abc.txt")
        ' File.WriteAllText writes UTF-8 without a byte order mark, so the file holds exactly the
        ' three bytes the expected digests are of.
        File.WriteAllText(soubor, "abc")

        Dim sha2 As New KontrolniSoucetSha2(soubor)
        ' SoucetSha2 holds the digest as Base64, VytvorSoucetSha2String returns the same digest as
        ' lowercase hex, and CompareToSha2 gives 0 for a matching Base64 string.
        Assert.Equal("ungWv48Bz+pBQUDeXa4iI7ADYaOWF3qctBD/YfIAFa0=", sha2.SoucetSha2)
        Assert.Equal("ba7816bf8f01cfea414140de5dae2223b00361a396177a9cb410ff61f20015ad", sha2.VytvorSoucetSha2String(soubor))
        Assert.Equal(0, sha2.CompareToSha2("ungWv48Bz+pBQUDeXa4iI7ADYaOWF3qctBD/YfIAFa0="))
        Assert.Equal("qZk+NkcGgWq6PiVxeFDCbJzQ2J0=", New KontrolniSoucetSha1(soubor).SoucetSha1)
        ' A missing file does not throw here: VytvorSoucetSha1 returns the name of the exception
        ' type as its result.
        Assert.Equal("FileNotFoundException", New KontrolniSoucetSha1().VytvorSoucetSha1(Path.Combine(_dir, "chybi.txt")))
    End Sub

    <Fact>
    Public Sub UBL_invoice_is_imported_as_ISDOC()
        ' NactiZeSouboruXML converts a UBL file into an ISDOC Invoice while loading, so the same
        ' reader serves both formats.
        Dim inv = New Invoice().NactiZeSouboruXML("faktura-ubl.xml")

        Assert.Equal("FV-2025-001", inv.ID)
        Assert.Equal(DocumentTypeType.Item1, inv.DocumentType)
        Assert.Equal("Dodavatel s.r.o.", inv.AccountingSupplierParty.Party.PartyName.Name)
        Assert.Equal("CZ12345678", inv.AccountingSupplierParty.Party.PartyTaxScheme(0).CompanyID)
        ' 1149.5 is 1210 (the 1000 net line with 210 tax) less the 60.5 allowance.
        Assert.Equal(1149.5, inv.LegalMonetaryTotal.TaxInclusiveAmount)
        ' the item line (tax computed from the rate) and the allowance as a negative line
        Assert.Equal(2, inv.GetLengthInvoiceLineType())
        Assert.Equal(210.0, inv.GetItemInvoiceLineType(0).LineExtensionTaxAmount)
        Assert.Equal(-60.5, inv.GetItemInvoiceLineType(1).LineExtensionAmountTaxInclusive)
        ' Payment details are a choice list: GetElementNameField(i) names what GetItemField(i)
        ' holds, so index 0 carries the variable symbol and index 2 the due date.
        Dim detaily = inv.PaymentMeans.GetItemPaymentField(0).Details
        Assert.Equal(ItemsChoiceType1.VariableSymbol, detaily.GetElementNameField(0))
        Assert.Equal("2025001", detaily.GetItemField(0))
        Assert.Equal(ItemsChoiceType1.PaymentDueDate, detaily.GetElementNameField(2))
        Assert.Equal("OBJ-7", inv.GetItemOrderReferencesField(0).ExternalOrderID)
        ' the converted invoice is written as ISDOC
        Assert.Equal("FV-2025-001", New Invoice().NactiZeSouboruXML(Uloz(inv, "z-ubl.isdoc")).ID)
    End Sub

    <Fact>
    Public Sub Cross_industry_invoice_is_imported_as_ISDOC()
        Dim inv = New Invoice().NactiZeSouboruXML("faktura-cii.xml")

        Assert.Equal("CII-42", inv.ID)
        Assert.Equal(New Date(2025, 3, 1), inv.IssueDate)
        Assert.Equal("Prodejce a.s.", inv.AccountingSupplierParty.Party.PartyName.Name)
        Assert.Equal("Národní 5", inv.AccountingSupplierParty.Party.PostalAddress.StreetName)
        Assert.Equal("CZ87654321", inv.AccountingSupplierParty.Party.PartyTaxScheme(0).CompanyID)
        Assert.Equal("Obec Příklad", inv.AccountingCustomerParty.Party.PartyName.Name)
        ' A total of 484 with 84 tax leaves 400 net, which is a 21% rate; the same 84 also appears
        ' on the single line.
        Assert.Equal(484.0, inv.LegalMonetaryTotal.TaxInclusiveAmount)
        Assert.True(inv.VATApplicable)
        Assert.Equal(84.0, inv.TaxTotal.GetItemTaxSubTotalField(0).TaxAmount)
        Assert.Equal(84.0, inv.GetItemInvoiceLineType(0).LineExtensionTaxAmount)
        Assert.Equal(4D, inv.GetItemInvoiceLineType(0).InvoicedQuantity.Value)
        ' In the cross-industry import the order number lands in id, whereas the UBL import fills
        ' ExternalOrderID.
        Assert.Equal("OBJ-9", inv.GetItemOrderReferencesField(0).id)
    End Sub

    <Fact>
    Public Sub Malformed_file_is_reported_as_not_loadable()
        Dim soubor = Path.Combine(_dir, "vadny.isdoc")
        ' ID is never closed, so the XML is not well formed; loading reports this as a
        ' FileNotFoundException whose message starts with the method's name, not as an XML
        ' exception.
        File.WriteAllText(soubor, "<Invoice xmlns='http://isdoc.cz/namespace/2013'><ID>1</Invoice>")

        Dim ex = Assert.Throws(Of FileNotFoundException)(Function() New Invoice().NactiZeSouboruXML(soubor))
        Assert.StartsWith("NačtizeSouboruXML", ex.Message)
    End Sub

    <Fact>
    Public Sub Cross_industry_date_not_in_yyyyMMdd_stops_the_import()
        Dim soubor = Path.Combine(_dir, "cii-datum.xml")
        ' Rewrites the sample's compact date strings into dashed form; the converter accepts only
        ' yyyyMMdd and reports the failure the same way, naming its filling routine in the
        ' message.
        File.WriteAllText(soubor, File.ReadAllText("faktura-cii.xml").Replace(">20250301</udt:DateTimeString>", ">2025-03-01</udt:DateTimeString>"))

        Dim ex = Assert.Throws(Of FileNotFoundException)(Function() New Invoice().NactiZeSouboruXML(soubor))
        Assert.Contains("_NaplnIsdocIndustryInvoice", ex.Message)
    End Sub

    <Fact>
    Public Sub Item_beyond_the_list_is_refused_with_the_highest_index()
        ' NovaFaktura's invoice has one line, so only index 0 exists; asking for 1 throws exactly
        ' Exception (Assert.Throws refuses subtypes), and the message quotes 0 as the highest
        ' index.
        Dim ex = Assert.Throws(Of Exception)(Function() NovaFaktura("FV-5").GetItemInvoiceLineType(1))
        Assert.Contains("Maximální index v seznamu", ex.Message)
        Assert.Contains(" je 0.", ex.Message)
    End Sub

    <Fact>
    Public Sub Validation_refuses_a_file_that_is_not_well_formed()
        Dim soubor = Path.Combine(_dir, "rozbity.isdoc")
        ' DocumentType and ID come in schema order here, so only the unclosed ID makes the file
        ' bad; the parse error must end up in zprava as a Chyba: line instead of escaping as an
        ' exception.
        File.WriteAllText(soubor, "<Invoice xmlns='http://isdoc.cz/namespace/2013'><DocumentType>1</DocumentType><ID>1</Invoice>")
        Dim zprava As String = ""

        Assert.False(New Invoice().ValidaceSouboruXML(soubor, Xsd(), zprava))
        Assert.Contains("Chyba:", zprava)
    End Sub

    <Fact>
    Public Sub Loaded_invoice_keeps_its_payments_and_contract_validity_when_saved_again()
        Dim inv = NovaFaktura("FV-6")
        inv.PaymentMeans = New PaymentMeansType()
        inv.PaymentMeans.PaymentFieldAdd(New PaymentType With {.PaidAmount = 121})
        inv.ContractReferencesFieldAdd(New ContractReferenceType With {.ID = "SML-1", .IssueDate = New Date(2025, 1, 1)})
        Dim soubor = Uloz(inv, "smlouva.isdoc")
        ' The extra date is added by text replacement right after the contract's issue date; this
        ' relies on that date being written exactly as the searched string.
        File.WriteAllText(soubor, File.ReadAllText(soubor).Replace("<IssueDate>2025-01-01</IssueDate>", "<IssueDate>2025-01-01</IssueDate><LastValidDate>2025-12-31</LastValidDate>"))

        Dim nactena = New Invoice().NactiZeSouboruXML(soubor)
        ' Adding to a loaded invoice must append to the loaded payments: two entries, with the
        ' loaded 121 still first, and the hand-added contract date must survive the second save.
        nactena.PaymentMeans.PaymentFieldAdd(New PaymentType With {.PaidAmount = 10})

        Assert.Equal(2, nactena.PaymentMeans.GetLengthPaymentField())
        Assert.Equal(121.0, nactena.PaymentMeans.GetItemPaymentField(0).PaidAmount)
        Assert.Contains("<LastValidDate>2025-12-31</LastValidDate>", File.ReadAllText(Uloz(nactena, "smlouva-znovu.isdoc")))
    End Sub

    <Fact>
    Public Sub Checksum_bytes_belong_to_the_file_asked_for()
        Dim prvni = Path.Combine(_dir, "abc.txt")
        Dim druhy = Path.Combine(_dir, "xyz.txt")
        File.WriteAllText(prvni, "abc")
        File.WriteAllText(druhy, "xyz")
        Dim sha2 As New KontrolniSoucetSha2(prvni)
        ' The object is built for the first file and asked once for its bytes before the second
        ' file is requested. Both byte providers must then hash the file passed in, and
        ' PathFileName must follow the last request.
        sha2.DejPoleBytesServiceProvider(prvni)

        Assert.Equal("Ngi8oeROpsTSaOttsCJgJpiSwLQrhrvx53pvoWw8koI=", Convert.ToBase64String(sha2.DejPoleBytesServiceProvider(druhy)))
        Assert.Equal("Ngi8oeROpsTSaOttsCJgJpiSwLQrhrvx53pvoWw8koI=", Convert.ToBase64String(sha2.DejPoleBytesManager(druhy)))
        Assert.Equal(druhy, sha2.PathFileName)
    End Sub

    <Fact>
    Public Sub Foreign_UBL_invoice_with_an_untaxed_line_keeps_its_currency_amounts()
        Dim soubor = Path.Combine(_dir, "ubl-eur.xml")
        ' The sample is switched to EUR and its line loses the tax category; it is then converted,
        ' saved and reloaded, so the currency amounts must survive the ISDOC round trip.
        File.WriteAllText(soubor, File.ReadAllText("faktura-ubl.xml").Replace("CZK", "EUR").Replace("<cac:ClassifiedTaxCategory><cbc:Percent>21</cbc:Percent></cac:ClassifiedTaxCategory>", ""))

        Dim nactena = New Invoice().NactiZeSouboruXML(Uloz(New Invoice().NactiZeSouboruXML(soubor), "z-ubl-eur.isdoc"))

        Assert.Equal(950.0, nactena.LegalMonetaryTotal.TaxExclusiveAmountCurr)
        Assert.Equal(1000.0, nactena.GetItemInvoiceLineType(0).LineExtensionAmountCurr)
        ' Without a rate, the line's inclusive amount equals its 1000 net. The 950 total agrees
        ' with that line less a 50 net allowance, which is 60.5 with 21% tax.
        Assert.Equal(1000.0, nactena.GetItemInvoiceLineType(0).LineExtensionAmountTaxInclusiveCurr)
    End Sub

    <Fact>
    Public Sub Cross_industry_seller_contact_allowances_and_tax_total_are_taken_over()
        Dim soubor = Path.Combine(_dir, "cii-kontakt.xml")
        ' Adds a trading name and an e-mail contact to the seller, then places two allowance or
        ' charge entries before the payment terms: a 100 allowance at 21% and a 10 charge with no
        ' tax category.
        File.WriteAllText(soubor, File.ReadAllText("faktura-cii.xml") _
            .Replace("<ram:ID>87654321</ram:ID>", "<ram:ID>87654321</ram:ID><ram:TradingBusinessName>Prodejna Praha</ram:TradingBusinessName>") _
            .Replace("<ram:PostalTradeAddress>", "<ram:DefinedTradeContact><ram:EmailURIUniversalCommunication><ram:URIID>info@prodejce.cz</ram:URIID></ram:EmailURIUniversalCommunication></ram:DefinedTradeContact><ram:PostalTradeAddress>") _
            .Replace("<ram:SpecifiedTradePaymentTerms>",
                     "<ram:SpecifiedTradeAllowanceCharge><ram:ChargeIndicator><udt:Indicator>false</udt:Indicator></ram:ChargeIndicator><ram:CalculationPercent>10</ram:CalculationPercent><ram:ActualAmount>100.00</ram:ActualAmount><ram:CategoryTradeTax><ram:RateApplicablePercent>21</ram:RateApplicablePercent></ram:CategoryTradeTax></ram:SpecifiedTradeAllowanceCharge>" &
                     "<ram:SpecifiedTradeAllowanceCharge><ram:ChargeIndicator><udt:Indicator>true</udt:Indicator></ram:ChargeIndicator><ram:ActualAmount>10.00</ram:ActualAmount></ram:SpecifiedTradeAllowanceCharge>" &
                     "<ram:SpecifiedTradePaymentTerms>"))

        Dim inv = New Invoice().NactiZeSouboruXML(soubor)

        ' The trading name is put in front of the legal name in one string.
        Assert.Equal("Prodejna Praha Prodejce a.s.", inv.AccountingSupplierParty.Party.PartyName.Name)
        Assert.Equal("info@prodejce.cz", inv.AccountingSupplierParty.Party.Contact.ElectronicMail)
        ' 84 is still the tax total taken from the file, not recomputed after the added allowance.
        Assert.Equal(84.0, inv.TaxTotal.TaxAmount)
        Assert.Equal(-121.0, inv.GetItemInvoiceLineType(1).LineExtensionAmountTaxInclusive)
        Assert.Equal(10.0, inv.GetItemInvoiceLineType(2).LineExtensionAmountTaxInclusive)
    End Sub

End Class
