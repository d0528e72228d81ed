Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization

' Does the legacy host's part for 039: creates the COM classes by their ProgIds, fills the records of
' an EC sales list (DPHSHV) and writes the form Pisemnost/DPHSHV with the records as XML.
Module Program

    Function Main(args As String()) As Integer
        Dim vetaD = CreateObject("Syvafen.Fenix.DPHSHlaseni.PisemnostDPHSHVVetaD")
        vetaD.k_uladis = "DPH" : vetaD.dokument = "SHV" : vetaD.shvies_forma = "R"
        ' XmlSerializer leaves out a value-type member whose matching Specified flag is False.
        ' Without these flags, rok, mesic and the other numbers would be missing from the XML.
        vetaD.rok = 2025 : vetaD.rokSpecified = True
        vetaD.mesic = 6 : vetaD.mesicSpecified = True
        vetaD.d_poddp = "25.07.2025"

        Dim vetaP = CreateObject("Syvafen.Fenix.DPHSHlaseni.PisemnostDPHSHVVetaP")
        vetaP.dic = "12345678" : vetaP.zkrobchjm = "Obec Příklad" : vetaP.naz_obce = "Příklad"
        vetaP.ulice = "Náměstí" : vetaP.c_pop = 1 : vetaP.c_popSpecified = True : vetaP.psc = "12345"
        vetaP.c_ufo = 451

        Dim vetyR As New List(Of Object)
        ' Each pass builds one R record. With i = 2, c_vat is "81234567" & 2, giving "812345672",
        ' pln_hodnota is 30000 and pln_pocet is 2.
        For i = 1 To 2
            Dim vetaR = CreateObject("Syvafen.Fenix.DPHSHlaseni.PisemnostDPHSHVVetaR")
            vetaR.c_rad = i : vetaR.k_stat = "DE" : vetaR.c_vat = "81234567" & i
            vetaR.k_pln_eu = 3 : vetaR.k_pln_euSpecified = True
            vetaR.pln_hodnota = 15000 * i : vetaR.pln_hodnotaSpecified = True
            vetaR.pln_pocet = i : vetaR.pln_pocetSpecified = True
            vetyR.Add(vetaR)
        Next

        Dim doc As New XmlDocument()
        Dim kontrola = CreateObject("Syvafen.Fenix.DPHSHlaseni.PisemnostKontrola")
        Dim uzivatel = doc.CreateElement("Uzivatel")
        uzivatel.InnerText = "priklad"
        ' The element belongs to doc, the same document the records are later written into.
        ' AnyFieldAdd's return value is printed.
        Console.WriteLine("AnyFieldAdd: " & kontrola.AnyFieldAdd(uzivatel))

        ' The result is Pisemnost holding DPHSHV, with the D, P and R records in call order,
        ' followed by Kontrola as a sibling of DPHSHV.
        Dim root = doc.AppendChild(doc.CreateElement("Pisemnost"))
        Dim form = root.AppendChild(doc.CreateElement("DPHSHV"))
        Append(form, vetaD, "VetaD")
        Append(form, vetaP, "VetaP")
        For Each v In vetyR
            Append(form, v, "VetaR")
        Next
        Append(root, kontrola, "Kontrola")

        ' The file goes to the folder given as the first argument, or to the temp folder if none
        ' is given.
        Dim soubor = Path.Combine(If(args.Length > 0, args(0), Path.GetTempPath()), "DPHSHV.xml")
        doc.Save(soubor)
        Console.WriteLine(File.ReadAllText(soubor))
        Return 0
    End Function

    ''' <summary>
    ''' Serializes one object into a scratch document through a navigator writer, naming the root
    ''' element after the given name. Mapping the empty prefix to the empty namespace stops the
    ''' serializer writing xsi and xsd declarations. ImportNode deep-copies the result because a
    ''' node from another document cannot be appended directly.
    ''' </summary>
    Private Sub Append(parent As XmlNode, veta As Object, name As String)
        Dim nav As New XmlDocument()
        Using w = nav.CreateNavigator().AppendChild()
            Dim ns As New XmlSerializerNamespaces()
            ns.Add("", "")
            Call New XmlSerializer(veta.GetType(), New XmlRootAttribute(name)).Serialize(w, veta, ns)
        End Using
        parent.AppendChild(parent.OwnerDocument.ImportNode(nav.DocumentElement, True))
    End Sub
End Module
