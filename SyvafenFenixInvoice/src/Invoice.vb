' Holds an invoice as an object that XmlSerializer maps to and from XML in the invoice namespace
' declared on the class, with properties for header data and parties, and arrays for lines,
' references, supplements and deposits. Saving serializes the object to a UTF-8 file and first
' asks the user in a dialog before overwriting an existing file. Certifikace then reloads that
' saved file, asks the user for a certificate through Podepisovac and writes the signed XML back
' over it, so a file must be saved before it can be signed. ValidaceSouboruXML checks any file
' against a given XSD, gathering schema messages through ValidationCallBack into the shared field
' validateErrorString. The Add methods grow each array by one element and keep a private count
' field in step, and the GetLength methods report zero for an array that was never assigned.
Option Explicit On
Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization
Imports System.IO
Imports System.Text
Imports System.Xml
Imports System.Xml.Schema
Imports System.Security.Cryptography.X509Certificates
Imports System.Windows.Forms
Imports Syvafen.Fenix.SpolecneKlient


''' <remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True), _
 System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://isdoc.cz/namespace/invoice", IsNullable:=False), _
 Microsoft.VisualBasic.ComClassAttribute(Invoice.ClassId, Invoice.InterfaceId, Invoice.EventsId), _
 Serializable()> Public Class Invoice
    ''' <summary>
    ''' COM identifiers passed to ComClassAttribute on the class; they fix the class, interface and
    ''' events IDs under which the class is exposed to COM clients.
    ''' </summary>
    Public Const ClassId As String = "BA6CF94C-118A-4b86-B8C7-65F8D9431F95"
    Public Const InterfaceId As String = "7445BC6B-D1EE-4fe2-96C7-239BCE95B7AB"
    Public Const EventsId As String = "A9267FAB-5E28-47b6-B9EE-08204D880934"

    Private documentTypeField As DocumentTypeType

    Private targetConsolidatorField As String

    Private clientOnTargetConsolidatorField As String

    Private idField As String

    Private uUIDField As String

    Private issuingSystemField As String

    Private issueDateField As Date

    Private taxPointDateField As Date

    ''' <summary>
    ''' XmlSerializer pairs this flag with TaxPointDate through the TaxPointDateSpecified property:
    ''' while it is False the TaxPointDate element is left out of the XML, and on reading it becomes
    ''' True only when the element is present.
    ''' </summary>
    Private taxPointDateFieldSpecified As Boolean

    Private vATApplicableField As Boolean

    ''' <summary>
    ''' Same Specified pairing for VATApplicable, so a False here omits the element entirely rather
    ''' than writing false.
    ''' </summary>
    Private vATApplicableFieldSpecified As Boolean

    Private electronicPossibilityAgreementReferenceField As NoteType

    Private noteField As NoteType

    Private orderReferencesField() As OrderReferenceType

    Private deliveryNoteReferencesField() As DeliveryNoteReferenceType

    Private localCurrencyCodeField As String

    Private foreignCurrencyCodeField As String

    Private currRateField As Double

    Private refCurrRateField As Double

    Private originalDocumentReferenceField As OriginalDocumentReferenceType

    Private supplementsListField() As SupplementType

    Private extensionsField As ExtensionsType

    Private accountingSupplierPartyField As AccountingSupplierPartyType

    Private sellerSupplierPartyField As SellerSupplierPartyType

    Private accountingCustomerPartyField As AccountingCustomerPartyType

    Private buyerCustomerPartyField As BuyerCustomerPartyType

    Private deliveryField As DeliveryType

    Private invoiceLinesField() As InvoiceLineType

    Private nonTaxedDepositsField() As NonTaxedDepositType

    Private taxedDepositsField() As TaxedDepositType

    Private taxTotalField As TaxTotalType

    Private legalMonetaryTotalField As LegalMonetaryTotalType

    Private paymentMeansField As PaymentMeansType

    ''' <summary>
    ''' Receives one XML element that matches no other property when reading, and is written back
    ''' out unchanged when saving.
    ''' </summary>
    Private anyField As System.Xml.XmlElement

    Private versionField As VersionType

    ''' <summary>
    ''' The count fields are private, so XmlSerializer neither writes nor reads them; after
    ''' NactiZeSouboruXML they stay zero until an Add or GetItem method refreshes them from the
    ''' array length.
    ''' </summary>
    Private countOrderReferencesField As Integer

    Private countDeliveryNoteReferencesField As Integer

    Private countSupplementsListField As Integer

    ''' <summary>
    ''' Tracks the length of invoiceLinesField; InvoiceLineTypeAdd and GetItemInvoiceLineType keep
    ''' it current.
    ''' </summary>
    Private countInvoiceLineType As Integer

    Private countNonTaxedDepositsField As Integer

    Private countTaxedDepositsField As Integer

    '<remarks/>
    Public Property DocumentType As DocumentTypeType
        Get
            Return Me.documentTypeField
        End Get
        Set(value As DocumentTypeType)
            Me.documentTypeField = value
        End Set
    End Property

    '<remarks/>
    Public Property TargetConsolidator As String
        Get
            Return Me.targetConsolidatorField
        End Get
        Set(value As String)
            Me.targetConsolidatorField = value
        End Set
    End Property

    '<remarks/>
    Public Property ClientOnTargetConsolidator() As String
        Get
            Return Me.clientOnTargetConsolidatorField
        End Get
        Set(ByVal value As String)
            Me.clientOnTargetConsolidatorField = value
        End Set
    End Property

    '<remarks/>
    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    '<remarks/>
    Public Property UUID() As String
        Get
            Return Me.uUIDField
        End Get
        Set(ByVal value As String)
            Me.uUIDField = value
        End Set
    End Property

    '<remarks/>
    Public Property IssuingSystem() As String
        Get
            Return Me.issuingSystemField
        End Get
        Set(ByVal value As String)
            Me.issuingSystemField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property IssueDate() As Date
        Get
            Return Me.issueDateField
        End Get
        Set(ByVal value As Date)
            Me.issueDateField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property TaxPointDate() As Date
        Get
            Return Me.taxPointDateField
        End Get
        Set(ByVal value As Date)
            Me.taxPointDateField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property TaxPointDateSpecified() As Boolean
        Get
            Return Me.taxPointDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.taxPointDateFieldSpecified = value
        End Set
    End Property

    '<remarks/>
    Public Property VATApplicable() As Boolean
        Get
            Return Me.vATApplicableField
        End Get
        Set(ByVal value As Boolean)
            Me.vATApplicableField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property VATApplicableSpecified() As Boolean
        Get
            Return Me.vATApplicableFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.vATApplicableFieldSpecified = value
        End Set
    End Property

    '<remarks/>
    Public Property ElectronicPossibilityAgreementReference() As NoteType
        Get
            Return Me.electronicPossibilityAgreementReferenceField
        End Get
        Set(ByVal value As NoteType)
            Me.electronicPossibilityAgreementReferenceField = value
        End Set
    End Property

    '<remarks/>
    Public Property Note() As NoteType
        Get
            Return Me.noteField
        End Get
        Set(ByVal value As NoteType)
            Me.noteField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("OrderReference", IsNullable:=False)> _
    Public Property OrderReferences() As OrderReferenceType()
        Get
            Return Me.orderReferencesField
        End Get
        Set(ByVal value As OrderReferenceType())
            Me.orderReferencesField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("DeliveryNoteReference", IsNullable:=False)> _
    Public Property DeliveryNoteReferences() As DeliveryNoteReferenceType()
        Get
            Return Me.deliveryNoteReferencesField
        End Get
        Set(ByVal value As DeliveryNoteReferenceType())
            Me.deliveryNoteReferencesField = value
        End Set
    End Property

    '<remarks/>
    Public Property LocalCurrencyCode() As String
        Get
            Return Me.localCurrencyCodeField
        End Get
        Set(ByVal value As String)
            Me.localCurrencyCodeField = value
        End Set
    End Property

    '<remarks/>
    Public Property ForeignCurrencyCode() As String
        Get
            Return Me.foreignCurrencyCodeField
        End Get
        Set(ByVal value As String)
            Me.foreignCurrencyCodeField = value
        End Set
    End Property

    '<remarks/>
    Public Property CurrRate() As Double
        Get
            Return Me.currRateField
        End Get
        Set(ByVal value As Double)
            Me.currRateField = value
        End Set
    End Property

    '<remarks/>
    Public Property RefCurrRate() As Double
        Get
            Return Me.refCurrRateField
        End Get
        Set(ByVal value As Double)
            Me.refCurrRateField = value
        End Set
    End Property

    '<remarks/>
    Public Property OriginalDocumentReference() As OriginalDocumentReferenceType
        Get
            Return Me.originalDocumentReferenceField
        End Get
        Set(ByVal value As OriginalDocumentReferenceType)
            Me.originalDocumentReferenceField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("Supplement", IsNullable:=False)> _
    Public Property SupplementsList() As SupplementType()
        Get
            Return Me.supplementsListField
        End Get
        Set(ByVal value As SupplementType())
            Me.supplementsListField = value
        End Set
    End Property

    '<remarks/>
    Public Property Extensions() As ExtensionsType
        Get
            Return Me.extensionsField
        End Get
        Set(ByVal value As ExtensionsType)
            Me.extensionsField = value
        End Set
    End Property

    '<remarks/>
    Public Property AccountingSupplierParty() As AccountingSupplierPartyType
        Get
            Return Me.accountingSupplierPartyField
        End Get
        Set(ByVal value As AccountingSupplierPartyType)
            Me.accountingSupplierPartyField = value
        End Set
    End Property

    '<remarks/>
    Public Property SellerSupplierParty() As SellerSupplierPartyType
        Get
            Return Me.sellerSupplierPartyField
        End Get
        Set(ByVal value As SellerSupplierPartyType)
            Me.sellerSupplierPartyField = value
        End Set
    End Property

    '<remarks/>
    Public Property AccountingCustomerParty() As AccountingCustomerPartyType
        Get
            Return Me.accountingCustomerPartyField
        End Get
        Set(ByVal value As AccountingCustomerPartyType)
            Me.accountingCustomerPartyField = value
        End Set
    End Property

    '<remarks/>
    Public Property BuyerCustomerParty() As BuyerCustomerPartyType
        Get
            Return Me.buyerCustomerPartyField
        End Get
        Set(ByVal value As BuyerCustomerPartyType)
            Me.buyerCustomerPartyField = value
        End Set
    End Property

    '<remarks/>
    Public Property Delivery() As DeliveryType
        Get
            Return Me.deliveryField
        End Get
        Set(ByVal value As DeliveryType)
            Me.deliveryField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("InvoiceLine", IsNullable:=False)> _
    Public Property InvoiceLines() As InvoiceLineType()
        Get
            Return Me.invoiceLinesField
        End Get
        Set(ByVal value As InvoiceLineType())
            Me.invoiceLinesField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("NonTaxedDeposit", IsNullable:=False)> _
    Public Property NonTaxedDeposits() As NonTaxedDepositType()
        Get
            Return Me.nonTaxedDepositsField
        End Get
        Set(ByVal value As NonTaxedDepositType())
            Me.nonTaxedDepositsField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlArrayItemAttribute("TaxedDeposit", IsNullable:=False)> _
    Public Property TaxedDeposits() As TaxedDepositType()
        Get
            Return Me.taxedDepositsField
        End Get
        Set(ByVal value As TaxedDepositType())
            Me.taxedDepositsField = value
        End Set
    End Property

    '<remarks/>
    Public Property TaxTotal() As TaxTotalType
        Get
            Return Me.taxTotalField
        End Get
        Set(ByVal value As TaxTotalType)
            Me.taxTotalField = value
        End Set
    End Property

    '<remarks/>
    Public Property LegalMonetaryTotal() As LegalMonetaryTotalType
        Get
            Return Me.legalMonetaryTotalField
        End Get
        Set(ByVal value As LegalMonetaryTotalType)
            Me.legalMonetaryTotalField = value
        End Set
    End Property

    '<remarks/>
    Public Property PaymentMeans() As PaymentMeansType
        Get
            Return Me.paymentMeansField
        End Get
        Set(ByVal value As PaymentMeansType)
            Me.paymentMeansField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlAnyElementAttribute()> _
    Public Property Any() As System.Xml.XmlElement
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement)
            Me.anyField = value
        End Set
    End Property

    '<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property version() As VersionType
        Get
            Return Me.versionField
        End Get
        Set(ByVal value As VersionType)
            Me.versionField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer calls this parameterless constructor before filling properties, so a file
    ''' without the version attribute loads as Item531, which GetInvoiceVersionString reports as
    ''' "5.3.1".
    ''' </summary>
    Public Sub New()
        Me.versionField = VersionType.Item531
    End Sub

    ''' <summary>
    ''' aZprava is only written when serialization throws; on success or when the user declines to
    ''' overwrite it keeps the caller's value.
    ''' </summary>
    Public Function UlozDoSouboruXML(ByVal aPathAndName As String, ByRef aZprava As String) As Boolean
        Return UlozDoSouboruXMLLokal(aPathAndName, aZprava)
    End Function

    Public Function UlozDoSouboruXML(ByVal aPath As String, ByVal aName As String, ByRef aZprava As String) As Boolean
        'Spoj path a name do cele cesty a zpracuj
        Dim tmpPathAndName As String
        ' Path.Combine inserts a separator when needed, e.g. "C:\out" and "a.xml" give
        ' "C:\out\a.xml"; if aName is itself a rooted path, it replaces aPath.
        tmpPathAndName = System.IO.Path.Combine(aPath, aName)
        Return UlozDoSouboruXMLLokal(tmpPathAndName, aZprava)
    End Function

    ''' <summary>
    ''' Returns True only after the whole object has been serialized; False means either the user
    ''' kept an existing file (aZprava untouched) or writing failed (aZprava holds the exception
    ''' text).
    ''' </summary>
    Private Function UlozDoSouboruXMLLokal(ByVal aPathAndName As String, ByRef aZprava As String) As Boolean
        Dim tmpSerializer As New XmlSerializer(GetType(Invoice))
        ' This check sits outside the Try, so an exception rethrown by SouborJizExistuje reaches
        ' the caller instead of being put into aZprava; it must run before the stream opens,
        ' because it may delete the existing file.
        If SouborJizExistuje(aPathAndName) Then
            Return False
        End If
        Try
            ' Create a new file stream to write to.
            Using tmpWriter As New System.IO.FileStream(aPathAndName, System.IO.FileMode.Create)
                ' The writer is declared as Object, so the Serialize overload taking an XmlWriter
                ' is chosen at run time from the actual XmlTextWriter type.
                Dim tmpXmlWriter As Object = New XmlTextWriter(tmpWriter, Encoding.UTF8)
                tmpSerializer.Serialize(tmpXmlWriter, Me)
                ' Closing inside the Using flushes the data before returning; the Using block
                ' still disposes the stream on the Return and on any exception.
                tmpWriter.Close()
                Return True
            End Using
        Catch ex As Exception
            aZprava = ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Signs a file already written by UlozDoSouboruXML in place: the file is parsed, the user
    ''' picks a certificate, the document is signed by Podepisovac with the root name "Invoice" and
    ''' the result overwrites the same path.
    ''' </summary>
    Public Function Certifikace(ByVal aPathAndName As String, Optional ByRef aErrMassage As String = "") As Boolean
        Dim certifikat As New X509Certificate2
        Dim xmlDocument As New XmlDocument
        Try
            ' Loading happens before the certificate dialog, so a missing or malformed file fails
            ' here and the user is never asked for a certificate.
            xmlDocument.Load(aPathAndName)
            certifikat = Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát:")
            ' A Nothing result is treated as the user cancelling; the file on disk is left as it
            ' was and the Czech cancel message goes to aErrMassage.
            If certifikat Is Nothing Then
                aErrMassage = "Uživatel zrušil výběr certifikátu."
                Return False
            End If
            Dim xmlPodepsanyDokument As XmlDocument = Podepisovac.PodepsatInvoice(xmlDocument, certifikat, "Invoice")
            ' False selects overwrite rather than append, so the file then holds only the signed
            ' document's OuterXml.
            My.Computer.FileSystem.WriteAllText(aPathAndName, xmlPodepsanyDokument.OuterXml, False)
            Return True
        Catch ex As Exception
            aErrMassage = ex.ToString
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Returns True only when reading the whole file raised no exception and ValidationCallBack
    ''' collected no message; aZprava either gains an exception message or is replaced by the
    ''' collected validation report.
    ''' </summary>
    Public Function ValidaceSouboruXML(ByVal aPathAndNameXML As String, ByVal aPathAndNameXSD As String, ByRef aZprava As String) As Boolean
        ' Creates a validating XMLTextReader
        Dim rs As New XmlReaderSettings()
        rs.ValidationType = ValidationType.Schema
        With rs
            ' The XSD is registered for the invoice namespace and loaded here, outside the Try, so
            ' a missing or broken schema file throws to the caller instead of being reported
            ' through aZprava.
            .Schemas.Add("http://isdoc.cz/namespace/invoice", aPathAndNameXSD)
            ' ProcessInlineSchema is added to the existing flags, so schemas embedded in the XML
            ' file are also used for validation.
            .ValidationFlags = rs.ValidationFlags Or XmlSchemaValidationFlags.ProcessInlineSchema
        End With
        ' With a handler attached, schema validation problems are passed to ValidationCallBack
        ' instead of being thrown, so one invalid file can yield several messages; rs is created
        ' anew on each call, so handlers do not pile up.
        AddHandler rs.ValidationEventHandler, AddressOf Me.ValidationCallBack
        Dim validator As XmlReader = XmlReader.Create(aPathAndNameXML, rs)
        Try
            ' Read over the whole document to check for errors
            Me.validateErrorString = String.Empty
            ' Validation happens as nodes are read, so the loop body stays empty; reading to the
            ' end is what drives every check.
            Do While validator.Read()
            Loop
        Catch ex As Exception
            ' The message is appended after the caller's text, e.g. aZprava "A" becomes "A", a new
            ' line, then the exception message.
            If aZprava <> String.Empty Then aZprava &= Environment.NewLine
            aZprava &= ex.Message
            Return False
        Finally
            ' Gracefully close the reader
            validator.Close()
            rs = Nothing
        End Try
        ' Only messages collected by ValidationCallBack decide the result here. An exception caught
        ' above leaves its message in aZprava and has already returned False.
        If Me.validateErrorString = String.Empty Then
            Return True
        Else
            ' This replaces aZprava.
            aZprava = "Při kontrole souboru " & aPathAndNameXML & " byly nalezeny nedostatky: " & Environment.NewLine
            ' The report starts with the line naming the file, followed by one line per collected
            ' message, each indented and marked as warning or error by ValidationCallBack.
            aZprava &= Me.validateErrorString
            Return False
        End If
    End Function

    'Promenna pro zachyceni chyb validace XMLka
    Private validateErrorString As String
    ' Handles validation warnings and errors
    Private Sub ValidationCallBack(ByVal sender As Object, ByVal args As ValidationEventArgs)
        ' A new line is added only between entries, so the collected text never begins with a line
        ' break; two errors give "   Chyba: X", a new line, "   Chyba: Y".
        If Me.validateErrorString <> String.Empty Then
            Me.validateErrorString &= Environment.NewLine
        End If
        ' Only warnings get the "Varování" label; every other severity is recorded as an error
        ' with the "Chyba" label.
        If args.Severity = XmlSeverityType.Warning Then
            Me.validateErrorString &= "   Varování: " & args.Message
        Else
            'Chyba validace
            Me.validateErrorString &= "   Chyba: " & args.Message
        End If
    End Sub

    ''' <summary>
    ''' Returns True only when the file exists and the user answers No, which makes the save stop;
    ''' after a Yes the file is deleted and False lets the save go on.
    ''' </summary>
    Private Function SouborJizExistuje(ByVal aPathAndName As String) As Boolean
        Try
            If File.Exists(aPathAndName) Then
                ' The dialog blocks until the user answers, so this method, and thus every save to
                ' an existing path, needs an interactive desktop session.
                If MessageBox.Show("Soubor " & aPathAndName & " již existuje. Chcete soubor přepsat?", "Soubor existuje", MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                    File.Delete(aPathAndName)
                Else
                    Return True
                End If
            End If
        Catch uaex As UnauthorizedAccessException
            MessageBox.Show("Soubor " & aPathAndName & " nelze přepsat. Soubor má přznak 'Pouze ke čtení'.", "Soubor nelze přepsat", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw ex
        End Try
        Return False
    End Function

    ''' <summary>
    ''' Returns a new Invoice built from the file and leaves this instance untouched; nothing is
    ''' caught, so a missing file or XML that does not fit the class throws to the caller.
    ''' </summary>
    Public Function NactiZeSouboruXML(ByVal aPathAndName As String) As Invoice
        Dim tmpSerializer As New XmlSerializer(GetType(Invoice))
        Using tmpReader As New System.IO.FileStream(aPathAndName, System.IO.FileMode.Open, System.IO.FileAccess.Read)
            Dim tmpInvoice As Invoice = CType(tmpSerializer.Deserialize(tmpReader), Invoice)
            tmpReader.Close()
            Return tmpInvoice
        End Using
    End Function

    ''' <summary>
    ''' Produces a fresh GUID in the usual hyphenated 36-character form, lowercase from ToString or
    ''' uppercase when aUcase is True; it does not set the UUID property.
    ''' </summary>
    Public Function NewGuid(ByVal aUcase As Boolean) As String
        Dim tmpGuid As Guid
        tmpGuid = Guid.NewGuid
        If Not aUcase Then
            Return tmpGuid.ToString
        Else
            Return tmpGuid.ToString.ToUpper
        End If
    End Function

    ''' <summary>
    ''' Appends one item: with 2 items already stored the count becomes 3, ReDim Preserve grows the
    ''' array to upper bound 2 and the new item lands at index 2. An array that was Nothing starts
    ''' at one element, because GetLength reports 0 for it.
    ''' </summary>
    Public Function OrderReferencesFieldAdd(ByVal aOrderReferencesField As OrderReferenceType) As Boolean
        Dim tmpResult As Boolean = False
        Me.countOrderReferencesField = GetLengthOrderReferencesField() + 1
        Try
            ' ReDim Preserve copies the whole array on every call, so each append costs time
            ' proportional to the current length.
            ReDim Preserve Me.orderReferencesField(countOrderReferencesField - 1)
            Me.orderReferencesField(countOrderReferencesField - 1) = aOrderReferencesField
            ' The method either returns True here or throws from the Catch below, so it never
            ' returns False.
            tmpResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpResult
    End Function

    ''' <summary>
    ''' Same one-element append as OrderReferencesFieldAdd, applied to deliveryNoteReferencesField
    ''' and its count.
    ''' </summary>
    Public Function DeliveryNoteReferencesFieldAdd(ByVal aDeliveryNoteReferencesField As DeliveryNoteReferenceType) As Boolean
        Dim tmpResult As Boolean = False
        Me.countDeliveryNoteReferencesField = GetLengthDeliveryNoteReferencesField() + 1
        Try
            ReDim Preserve Me.deliveryNoteReferencesField(countDeliveryNoteReferencesField - 1)
            Me.deliveryNoteReferencesField(countDeliveryNoteReferencesField - 1) = aDeliveryNoteReferencesField
            tmpResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpResult
    End Function

    ''' <summary>
    ''' Same one-element append, applied to supplementsListField and its count.
    ''' </summary>
    Public Function SupplementsListFieldAdd(ByVal aSupplementsListField As SupplementType) As Boolean
        Dim tmpResult As Boolean = False
        Me.countSupplementsListField = GetLengthSupplementsListField() + 1
        Try
            ReDim Preserve Me.supplementsListField(countSupplementsListField - 1)
            Me.supplementsListField(countSupplementsListField - 1) = aSupplementsListField
            tmpResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpResult
    End Function

    ''' <summary>
    ''' Same one-element append, applied to invoiceLinesField with countInvoiceLineType as its
    ''' count.
    ''' </summary>
    Public Function InvoiceLineTypeAdd(ByVal aInvoiceLineType As InvoiceLineType) As Boolean
        Dim tmpResult As Boolean = False
        Me.countInvoiceLineType = GetLengthInvoiceLineType() + 1
        Try
            ReDim Preserve Me.invoiceLinesField(countInvoiceLineType - 1)
            Me.invoiceLinesField(countInvoiceLineType - 1) = aInvoiceLineType
            tmpResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpResult
    End Function

    ''' <summary>
    ''' Same one-element append, applied to nonTaxedDepositsField and its count.
    ''' </summary>
    Public Function NonTaxedDepositsFieldAdd(ByVal aNonTaxedDepositsField As NonTaxedDepositType) As Boolean
        Dim tmpResult As Boolean = False
        Me.countNonTaxedDepositsField = GetLengthNonTaxedDepositsField() + 1
        Try
            ReDim Preserve Me.nonTaxedDepositsField(countNonTaxedDepositsField - 1)
            Me.nonTaxedDepositsField(countNonTaxedDepositsField - 1) = aNonTaxedDepositsField
            tmpResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpResult
    End Function

    ''' <summary>
    ''' Same one-element append, applied to taxedDepositsField and its count.
    ''' </summary>
    Public Function TaxedDepositsFieldAdd(ByVal aTaxedDepositsField As TaxedDepositType) As Boolean
        Dim tmpResult As Boolean = False
        Me.countTaxedDepositsField = GetLengthTaxedDepositsField() + 1
        Try
            ReDim Preserve Me.taxedDepositsField(countTaxedDepositsField - 1)
            Me.taxedDepositsField(countTaxedDepositsField - 1) = aTaxedDepositsField
            tmpResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpResult
    End Function

    ''' <summary>
    ''' Refreshes the count from the array, then returns the item at aIndex; unlike
    ''' GetLengthOrderReferencesField, a Nothing array is not treated as empty here, and the
    ''' NullReferenceException is rethrown.
    ''' </summary>
    Public Function GetItemOrderReferencesField(ByVal aIndex As Integer) As OrderReferenceType
        Dim tmpOrderReferencesField As OrderReferenceType = Nothing
        Try
            countOrderReferencesField = orderReferencesField.Length
            ' Only the upper bound gets the Czech message: with 3 items, aIndex 3 reports a
            ' maximum index of 2. A negative index passes this test and fails on the array access
            ' below, which throws IndexOutOfRangeException.
            If aIndex > countOrderReferencesField - 1 Then Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu orderReferencesField je mimo rozsah. Maximální index v seznamu orderReferencesField je " & countOrderReferencesField - 1 & ".")
            tmpOrderReferencesField = orderReferencesField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpOrderReferencesField
    End Function

    ''' <summary>
    ''' Same bounds check and lookup as GetItemOrderReferencesField, for
    ''' deliveryNoteReferencesField.
    ''' </summary>
    Public Function GetItemDeliveryNoteReferencesField(ByVal aIndex As Integer) As DeliveryNoteReferenceType
        Dim tmpDeliveryNoteReferencesField As DeliveryNoteReferenceType = Nothing
        Try
            countDeliveryNoteReferencesField = deliveryNoteReferencesField.Length
            If aIndex > countDeliveryNoteReferencesField - 1 Then Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu deliveryNoteReferencesField je mimo rozsah. Maximální index v seznamu deliveryNoteReferencesField je " & countDeliveryNoteReferencesField - 1 & ".")
            tmpDeliveryNoteReferencesField = deliveryNoteReferencesField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpDeliveryNoteReferencesField
    End Function

    ''' <summary>
    ''' Same bounds check and lookup, for supplementsListField.
    ''' </summary>
    Public Function GetItemSupplementsListField(ByVal aIndex As Integer) As SupplementType
        Dim tmpSupplementsListField As SupplementType = Nothing
        Try
            countSupplementsListField = supplementsListField.Length
            If aIndex > countSupplementsListField - 1 Then Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu supplementsListField je mimo rozsah. Maximální index v seznamu supplementsListField je " & countSupplementsListField - 1 & ".")
            tmpSupplementsListField = supplementsListField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpSupplementsListField
    End Function

    ''' <summary>
    ''' Same bounds check and lookup, for invoiceLinesField, refreshing countInvoiceLineType.
    ''' </summary>
    Public Function GetItemInvoiceLineType(ByVal aIndex As Integer) As InvoiceLineType
        Dim tmpInvoiceLineType As InvoiceLineType = Nothing
        Try
            countInvoiceLineType = invoiceLinesField.Length
            If aIndex > countInvoiceLineType - 1 Then Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu invoiceLinesField je mimo rozsah. Maximální index v seznamu invoiceLinesField je " & countInvoiceLineType - 1 & ".")
            tmpInvoiceLineType = invoiceLinesField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpInvoiceLineType
    End Function

    ''' <summary>
    ''' Same bounds check and lookup, for nonTaxedDepositsField.
    ''' </summary>
    Public Function GetItemNonTaxedDepositsField(ByVal aIndex As Integer) As NonTaxedDepositType
        Dim tmpNonTaxedDepositsField As NonTaxedDepositType = Nothing
        Try
            countNonTaxedDepositsField = nonTaxedDepositsField.Length
            If aIndex > countNonTaxedDepositsField - 1 Then Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu nonTaxedDepositsField je mimo rozsah. Maximální index v seznamu nonTaxedDepositsField je " & countNonTaxedDepositsField - 1 & ".")
            tmpNonTaxedDepositsField = nonTaxedDepositsField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpNonTaxedDepositsField
    End Function

    ''' <summary>
    ''' Same bounds check and lookup, for taxedDepositsField.
    ''' </summary>
    Public Function GetItemTaxedDepositsField(ByVal aIndex As Integer) As TaxedDepositType
        Dim tmpTaxedDepositsField As TaxedDepositType = Nothing
        Try
            countTaxedDepositsField = taxedDepositsField.Length
            If aIndex > countTaxedDepositsField - 1 Then Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu taxedDepositsField je mimo rozsah. Maximální index v seznamu taxedDepositsField je " & countTaxedDepositsField - 1 & ".")
            tmpTaxedDepositsField = taxedDepositsField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return tmpTaxedDepositsField
    End Function

    ''' <summary>
    ''' Reads the length without updating countOrderReferencesField; a Nothing array, as after
    ''' construction or after loading a file without that element, raises NullReferenceException,
    ''' which is mapped to 0.
    ''' </summary>
    Public Function GetLengthOrderReferencesField() As Integer
        Dim num As Integer = 0
        Try
            num = orderReferencesField.Length
        Catch nrex As NullReferenceException
            num = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return num
    End Function

    ''' <summary>
    ''' Same Nothing-as-zero length read, for deliveryNoteReferencesField.
    ''' </summary>
    Public Function GetLengthDeliveryNoteReferencesField() As Integer
        Dim num As Integer = 0
        Try
            num = deliveryNoteReferencesField.Length
        Catch nrex As NullReferenceException
            num = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return num
    End Function

    ''' <summary>
    ''' Same Nothing-as-zero length read, for supplementsListField.
    ''' </summary>
    Public Function GetLengthSupplementsListField() As Integer
        Dim num As Integer = 0
        Try
            num = supplementsListField.Length
        Catch nrex As NullReferenceException
            num = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return num
    End Function

    ''' <summary>
    ''' Same Nothing-as-zero length read, for invoiceLinesField.
    ''' </summary>
    Public Function GetLengthInvoiceLineType() As Integer
        Dim num As Integer = 0
        Try
            num = invoiceLinesField.Length
        Catch nrex As NullReferenceException
            num = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return num
    End Function

    ''' <summary>
    ''' Same Nothing-as-zero length read, for nonTaxedDepositsField.
    ''' </summary>
    Public Function GetLengthNonTaxedDepositsField() As Integer
        Dim num As Integer = 0
        Try
            num = nonTaxedDepositsField.Length
        Catch nrex As NullReferenceException
            num = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return num
    End Function

    ''' <summary>
    ''' Same Nothing-as-zero length read, for taxedDepositsField.
    ''' </summary>
    Public Function GetLengthTaxedDepositsField() As Integer
        Dim num As Integer = 0
        Try
            num = taxedDepositsField.Length
        Catch nrex As NullReferenceException
            num = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return num
    End Function

    ''' <summary>
    ''' Maps the version enum to its dotted text, e.g. Item523 gives "5.2.3"; any value not listed
    ''' in the Select Case leaves the result as an empty string.
    ''' </summary>
    Public Function GetInvoiceVersionString() As String
        Dim tmpVersion As String = String.Empty
        Select Case Me.versionField
            Case VersionType.Item52
                tmpVersion = "5.2"
            Case VersionType.Item521
                tmpVersion = "5.2.1"
            Case VersionType.Item522
                tmpVersion = "5.2.2"
            Case VersionType.Item523
                tmpVersion = "5.2.3"
            Case VersionType.Item53
                tmpVersion = "5.3"
            Case VersionType.Item531
                tmpVersion = "5.3.1"
        End Select
        Try
            Return tmpVersion
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class
