Imports System.IO

' Does the legacy host's part for 033: creates the COM classes by their ProgIds, builds an ISDOC 6
' invoice, saves, loads, validates (with an ISDOC 6 schema given as the second argument) and signs
' it, writes the ISDOCX manifest and a checksum, tells the e-invoice type of files, and imports a
' UBL 2.1 and a CII D16B invoice converted to ISDOC.
Module Program

    Function Main(args As String()) As Integer
        ' The output folder is deleted and recreated, so each run starts empty and the file list
        ' printed later reflects only this run.
        Dim dir = Path.Combine(If(args.Length > 0, args(0), Path.GetTempPath()), "Invoice60Example")
        If Directory.Exists(dir) Then Directory.Delete(dir, True)
        Directory.CreateDirectory(dir)
        ' zprava is passed by reference to several calls. After each call it holds only the
        ' message of that call.
        Dim zprava As String = ""

        Dim inv = CreateObject("Syvafen.Fenix.Invoice60.Invoice")
        inv.DocumentType = 0 : inv.ID = "FV-2025-0042" : inv.UUID = inv.NewGuid(True)
        inv.IssueDate = New Date(2025, 6, 30) : inv.LocalCurrencyCode = "CZK" : inv.IssuingSystem = "Fenix host"
        Dim radek = CreateObject("Syvafen.Fenix.Invoice60.InvoiceLineType")
        ' The line amounts agree with each other: 1000 net plus 210 tax gives 1210 tax-inclusive.
        radek.ID = "1" : radek.LineExtensionAmount = 1000 : radek.LineExtensionTaxAmount = 210 : radek.LineExtensionAmountTaxInclusive = 1210
        radek.Item = CreateObject("Syvafen.Fenix.Invoice60.ItemType")
        radek.Item.Description = "Oprava chodníku"
        inv.InvoiceLineTypeAdd(radek)
        Dim soubor = Path.Combine(dir, "FV-2025-0042.isdoc")
        ' This version takes the folder and the file name separately. The result is the same path
        ' held in soubor, which the later steps read.
        Console.WriteLine("UlozDoSouboruXML: " & inv.UlozDoSouboruXML(dir, "FV-2025-0042.isdoc", zprava) & " " & zprava)

        ' Loading returns a separate invoice object, so the printed ID, version and line count
        ' come from the file, not from inv.
        Dim nactena = inv.NactiZeSouboruXML(soubor)
        Console.WriteLine("NactiZeSouboruXML: ID " & nactena.ID & ", verze " & nactena.GetInvoiceVersionString() & ", řádků " & nactena.GetLengthInvoiceLineType())
        ' Validation runs only when a schema path is given as the second argument.
        If args.Length > 1 Then
            Console.WriteLine("ValidaceSouboruXML: " & inv.ValidaceSouboruXML(soubor, args(1), zprava) & " " & zprava)
        Else
            Console.WriteLine("ValidaceSouboruXML: no ISDOC 6 schema given (second argument), skipped")
        End If

        Dim info = CreateObject("Syvafen.Fenix.Invoice60.InfoOProjektu")
        Console.WriteLine("DatTypSouboruInvoice: " & info.DatTypSouboruInvoice(soubor).ToString() & ", verze " & info.DatVerziSouboruInvoice(soubor))
        Console.WriteLine("ExistujePodepisovac: " & info.ExistujePodepisovac(zprava))

        ' A test certificate is created and imported before signing. The Finally block removes it
        ' even if signing throws.
        Dim cert = TestCertifikat.VytvorAImportuj(dir)
        Try
            Dim chyba As String = ""
            Console.WriteLine("Certifikace: " & inv.Certifikace(soubor, chyba) & " " & chyba)
            ' Checks for a signature by looking for the XML-DSig Signature element, with its
            ' namespace, in the saved file's text.
            Console.WriteLine("  podepsáno: " & File.ReadAllText(soubor).Contains("<Signature xmlns=""http://www.w3.org/2000/09/xmldsig#"""))
        Finally
            TestCertifikat.Odstran(cert)
        End Try

        Dim manifest = CreateObject("Syvafen.Fenix.Invoice60.manifest")
        manifest.VytvorManifest("FV-2025-0042.isdoc", zprava)
        ' The manifest names the invoice file and is saved as manifest.xml in the same folder,
        ' which the next line prints.
        Console.WriteLine("manifest.UlozDoSouboruXML: " & manifest.UlozDoSouboruXML(dir, zprava))
        Console.WriteLine(File.ReadAllText(Path.Combine(dir, "manifest.xml")))
        Dim sha = CreateObject("Syvafen.Fenix.Invoice60.KontrolniSoucetSha2")
        Console.WriteLine("VytvorSoucetSha2: " & sha.VytvorSoucetSha2(soubor))

        ' The UBL and CII inputs are read from the program's own folder with the same loader as
        ' ISDOC. ChangeExtension turns "faktura-ubl.xml" into "faktura-ubl.isdoc", so each
        ' converted invoice sits next to the native one.
        For Each vstup In {"faktura-ubl.xml", "faktura-cii.xml"}
            Dim cesta = Path.Combine(AppDomain.CurrentDomain.BaseDirectory, vstup)
            Dim efaktura = inv.NactiZeSouboruXML(cesta)
            Console.WriteLine(vstup & " (" & info.DatTypSouboruInvoice(cesta).ToString() & "): ID " & efaktura.ID &
                              ", dodavatel " & efaktura.AccountingSupplierParty.Party.PartyName.Name & ", řádků " & efaktura.GetLengthInvoiceLineType())
            Console.WriteLine("  jako ISDOC: " & efaktura.UlozDoSouboruXML(dir, Path.ChangeExtension(vstup, ".isdoc"), zprava))
        Next
        ' Prints the CII invoice as it was saved in ISDOC form.
        Console.WriteLine(File.ReadAllText(Path.Combine(dir, "faktura-cii.isdoc")))
        Return 0
    End Function

End Module
