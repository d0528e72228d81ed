Imports System.IO

' Does the legacy host's part for 071: creates the COM classes by their ProgIds, builds an ISDOC 5
' invoice, saves, loads, validates (with an ISDOC 5 schema given as the second argument) and signs
' it, and makes its SHA-1 checksum.
Module Program

    Function Main(args As String()) As Integer
        ' The output folder is deleted and recreated, so each run starts empty.
        Dim dir = Path.Combine(If(args.Length > 0, args(0), Path.GetTempPath()), "InvoiceExample")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        Dim zprava As String = ""

        Dim inv = CreateObject("Syvafen.Fenix.Invoice.Invoice")
        inv.DocumentType = 0 : inv.ID = "FV-2013-0007" : inv.UUID = inv.NewGuid(True)
        inv.IssueDate = New Date(2013, 5, 31) : inv.IssuingSystem = "Fenix host"
        Dim radek = CreateObject("Syvafen.Fenix.Invoice.InvoiceLineType")
        ' Only the net and tax-inclusive amounts are set: 500 and 605. The document total of 605
        ' is set separately on LegalMonetaryTotal.
        radek.ID = "1" : radek.LineExtensionAmount = 500 : radek.LineExtensionAmountTaxInclusive = 605
        radek.Item = CreateObject("Syvafen.Fenix.Invoice.ItemType")
        radek.Item.Description = "Svoz odpadu"
        inv.InvoiceLineTypeAdd(radek)
        inv.LegalMonetaryTotal = CreateObject("Syvafen.Fenix.Invoice.LegalMonetaryTotalType")
        inv.LegalMonetaryTotal.TaxInclusiveAmount = 605
        Dim soubor = Path.Combine(dir, "FV-2013-0007.isdoc")
        ' This version takes the full file path. The message comes back through zprava.
        Console.WriteLine("UlozDoSouboruXML: " & inv.UlozDoSouboruXML(soubor, zprava) & " " & zprava)

        Dim nactena = inv.NactiZeSouboruXML(soubor)
        Console.WriteLine("NactiZeSouboruXML: ID " & nactena.ID & ", verze " & nactena.GetInvoiceVersionString() &
                          ", celkem " & nactena.LegalMonetaryTotal.TaxInclusiveAmount & ", řádek " & nactena.GetItemInvoiceLineType(0).Item.Description)
        ' Validation runs only when a schema path is given as the second argument.
        If args.Length > 1 Then
            Console.WriteLine("ValidaceSouboruXML: " & inv.ValidaceSouboruXML(soubor, args(1), zprava) & " " & zprava)
        Else
            Console.WriteLine("ValidaceSouboruXML: no ISDOC 5 schema given (second argument), skipped")
        End If

        ' The certificate exists only while Certifikace runs. The Finally block removes it even if
        ' signing fails.
        Dim cert = TestCertifikat.VytvorAImportuj(dir)
        Try
            Dim chyba As String = ""
            Console.WriteLine("Certifikace: " & inv.Certifikace(soubor, chyba) & " " & chyba)
        Finally
            TestCertifikat.Odstran(cert)
        End Try
        ' The checksum is made after signing, so it covers the signed file.
        Dim sha = CreateObject("Syvafen.Fenix.Invoice.KontrolniSoucetSha1")
        Console.WriteLine("VytvorSoucetSha1: " & sha.VytvorSoucetSha1(soubor))
        Console.WriteLine(File.ReadAllText(soubor))
        Return 0
    End Function

End Module
