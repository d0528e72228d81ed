Imports System.IO
Imports System.Xml
Imports System.Xml.Serialization
Imports Syvafen.Fenix.SepaXml

' Does the legacy host's part for 052: creates the COM classes by their ProgIds, fills one credit
' transfer of a pain.001.001.03 payment order (id, amount, creditor's bank, creditor, account,
' regulatory reporting) and writes it as the CdtTrfTxInf element of the order's XML.
Module Program

    ''' <summary>
    ''' Both the root element and every appended element use this namespace, so child elements match
    ''' their parent and are written without a prefix.
    ''' </summary>
    Private Const Pain As String = "urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"

    Function Main(args As String()) As Integer
        Dim pmtId = CreateObject("Syvafen.Fenix.SepaXml.PaymentIdentification1")
        pmtId.InstrId = "PL-2025-001" : pmtId.EndToEndId = "VS2025001"

        ' The amount goes into the choice wrapper through ItemFieldAdd, not as a direct property.
        Dim castka = CreateObject("Syvafen.Fenix.SepaXml.ActiveOrHistoricCurrencyAndAmount_CNB_EUR")
        castka.Value = 1250.5
        Dim amt = CreateObject("Syvafen.Fenix.SepaXml.AmountType3Choice")
        amt.ItemFieldAdd(castka)

        Dim banka = CreateObject("Syvafen.Fenix.SepaXml.FinancialInstitutionIdentification7_CNB_CdtrAgt")
        banka.BIC = "GIBACZPX"
        Dim cdtrAgt = CreateObject("Syvafen.Fenix.SepaXml.BranchAndFinancialInstitutionIdentification4_CNB_CdtrAgt")
        cdtrAgt.FinInstnId = banka

        Dim adresa = CreateObject("Syvafen.Fenix.SepaXml.PostalAddress6")
        ' The address is given as two free-text lines plus the country code.
        adresa.Ctry = "AT" : adresa.AdrLine = New String() {"Hauptplatz 1", "8010 Graz"}
        Dim cdtr = CreateObject("Syvafen.Fenix.SepaXml.PartyIdentification32_CNB_Cdtr")
        cdtr.Nm = "Stadt Graz" : cdtr.PstlAdr = adresa

        Dim ucet = CreateObject("Syvafen.Fenix.SepaXml.AccountIdentification4Choice")
        ucet.IBAN = "AT611904300234573201"
        Dim typUctu = CreateObject("Syvafen.Fenix.SepaXml.CashAccountType2")
        ' The account type is a choice filled with the code value CACC.
        typUctu.ItemFieldAdd(CashAccountType4Code.CACC)
        Dim cdtrAcct = CreateObject("Syvafen.Fenix.SepaXml.CashAccount16")
        cdtrAcct.Id = ucet : cdtrAcct.Tp = typUctu

        Dim detail = CreateObject("Syvafen.Fenix.SepaXml.StructuredRegulatoryReporting3")
        detail.Cd = "110" : detail.Inf = New String() {"Platba za služby"}
        Dim hlaseni = CreateObject("Syvafen.Fenix.SepaXml.RegulatoryReporting3")
        ' DbtCdtRptgInd is an enum value, so it is written only when its Specified flag is True.
        hlaseni.DbtCdtRptgInd = RegulatoryReportingType1Code.DEBT : hlaseni.DbtCdtRptgIndSpecified = True
        ' A one-element array holding the structured detail built above.
        hlaseni.Dtls = New StructuredRegulatoryReporting3() {detail}

        Dim doc As New XmlDocument()
        ' The document's root is the transaction element itself, created in the Pain namespace.
        Dim tx = doc.AppendChild(doc.CreateElement("CdtTrfTxInf", Pain))
        ' The order of the Append calls sets the order of the child elements in the output.
        Append(tx, pmtId, "PmtId")
        Append(tx, amt, "Amt")
        Append(tx, cdtrAgt, "CdtrAgt")
        Append(tx, cdtr, "Cdtr")
        Append(tx, cdtrAcct, "CdtrAcct")
        Append(tx, hlaseni, "RgltryRptg")
        ' The file goes to the folder given as the first argument, or to the temp folder if none
        ' is given.
        Dim soubor = Path.Combine(If(args.Length > 0, args(0), Path.GetTempPath()), "sepa-prikaz.xml")
        doc.Save(soubor)
        Console.WriteLine(File.ReadAllText(soubor))
        Return 0
    End Function

    ''' <summary>
    ''' Serializes one object into a scratch document with a root element of the given name in the
    ''' Pain namespace. Mapping the empty prefix to Pain makes the serializer write the element
    ''' without a prefix. ImportNode deep-copies it into the parent's document, since a node from
    ''' another document cannot be appended directly.
    ''' </summary>
    Private Sub Append(parent As XmlNode, prvek As Object, name As String)
        Dim nav As New XmlDocument()
        Using w = nav.CreateNavigator().AppendChild()
            Dim ns As New XmlSerializerNamespaces()
            ns.Add("", Pain)
            Call New XmlSerializer(prvek.GetType(), New XmlRootAttribute(name) With {.Namespace = Pain}).Serialize(w, prvek, ns)
        End Using
        parent.AppendChild(parent.OwnerDocument.ImportNode(nav.DocumentElement, True))
    End Sub

End Module
