' Maps an invoice document to and from XML with XmlSerializer and exposes it to COM. File-level
' operations sit on top of the serialisable data members declared in the second part of the class.
' Saving writes the current object to a UTF-8 file after asking whether an existing file may be
' replaced. Signing reloads a saved file, signs it with a certificate the user picks and
' overwrites it, so it must follow a save. Validation checks any file against an XSD, and loading
' detects the file's format and returns a new Invoice. The Add, GetItem and GetLength methods grow
' and read the array members through shared count fields.
Imports System.Xml
Imports System.Xml.Schema
Imports System.IO
Imports System.Security.Cryptography.X509Certificates
Imports Syvafen.Fenix.SpolecneKlient
Imports System.Xml.Serialization
Imports System.Windows.Forms

<ComClass(Invoice.ClassId, Invoice.InterfaceId, Invoice.EventsId)>
Public Partial Class Invoice

    ''' <summary>
    ''' These three GUIDs, passed to ComClass, give the COM class, its interface and its event
    ''' interface fixed identities. Changing any of them makes registered COM clients lose the
    ''' class.
    ''' </summary>
    Public Const ClassId As String = "FE278E17-DF38-4D6C-B928-3663C94D9310"
    Public Const InterfaceId As String = "7A4D8886-F05A-47A7-9A5B-332B9424CAD9"
    Public Const EventsId As String = "82B7DD4C-CF08-413D-B7F4-3D421185500C"

#Region "Private Fields"

    ''' <summary>
    ''' Holds the item count of orderReferencesField. It is only a cache, because the Add and
    ''' GetItem methods reload it from the array's length on every call.
    ''' </summary>
    Private countOrderReferencesField As Int32

    ''' <summary>
    ''' Holds the item count of deliveryNoteReferencesField. It is reloaded from the array before
    ''' each use, so it never has to track changes made through the DeliveryNoteReferences property.
    ''' </summary>
    Private countDeliveryNoteReferencesField As Int32

    ''' <summary>
    ''' Holds the item count of supplementsListField. It is refreshed from the array length by
    ''' SupplementsListFieldAdd and GetItemSupplementsListField.
    ''' </summary>
    Private countSupplementsListField As Int32

    ''' <summary>
    ''' Holds the item count of invoiceLinesField, not of a type as the name suggests. It is
    ''' refreshed from the array length by InvoiceLineTypeAdd and GetItemInvoiceLineType.
    ''' </summary>
    Private countInvoiceLineType As Int32

    ''' <summary>
    ''' Holds the item count of nonTaxedDepositsField. It is reloaded from the array on each Add or
    ''' GetItem call.
    ''' </summary>
    Private countNonTaxedDepositsField As Int32

    ''' <summary>
    ''' Holds the item count of taxedDepositsField. It is reloaded from the array on each Add or
    ''' GetItem call.
    ''' </summary>
    Private countTaxedDepositsField As Int32

    ''' <summary>
    ''' Holds the item count of egovClassifiersField. It is reloaded from the array on each Add or
    ''' GetItem call.
    ''' </summary>
    Private countEgovClassifiersField As Int32

    ''' <summary>
    ''' Holds the item count of originalDocumentReferencesField. It is reloaded from the array on
    ''' each Add or GetItem call.
    ''' </summary>
    Private countOriginalDocumentReferencesField As Int32

    ''' <summary>
    ''' Holds the item count of contractReferencesField. It is reloaded from the array on each Add
    ''' or GetItem call.
    ''' </summary>
    Private countContractReferencesField As Int32

    ''' <summary>
    ''' Collects validation messages while ValidaceSouboruXML reads a file. ValidationCallBack and
    ''' the catch block append to it, one message per line. It is instance state, so two validations
    ''' running at once on the same object would mix their messages.
    ''' </summary>
    Private validateErrorString As String

#End Region

#Region "Public Methods"

    ''' <summary>
    ''' Konstruktor
    ''' </summary>
    Public Sub New()
        ' A new invoice is marked as format 6.0.1, so GetInvoiceVersionString returns "6.0.1"
        ' until the version is changed or a loaded file supplies another value.
        Me.version = VersionType.Item601
    End Sub
    ''' <summary>
    ''' Uloží objekt do souboru
    ''' </summary>
    ''' <param name="aPathAndName">Umístění souboru</param>
    ''' <param name="aZprava">Vrací výsledek operace</param>
    Public Function UlozDoSouboruXML(ByVal aPathAndName As String, ByRef aZprava As String) As Boolean
        'Kvůli testu NZ a PLU
        Return UlozDoSouboruXMLLokal(aPathAndName, aZprava)
    End Function
    ''' <summary>
    ''' Uloží objekt do souboru
    ''' </summary>
    ''' <param name="aPath">Cesta k souboru</param>
    ''' <param name="aName">Název souboru</param>
    ''' <param name="aZprava">Vrací výsledek operace</param>
    Public Function UlozDoSouboruXML(ByVal aPath As String, ByVal aName As String, ByRef aZprava As String) As Boolean
        'Kvůli testu NZ a PLU
        Dim apathAndName As String = Path.Combine(aPath, aName)
        ' Path.Combine joins the folder and the file name, so "C:\data" with "f.xml" gives
        ' "C:\data\f.xml". If aName is itself a rooted path, Combine returns aName unchanged.
        Return UlozDoSouboruXMLLokal(apathAndName, aZprava)
    End Function

    'Kvůli testu NZ a PLU
    Private Function UlozDoSouboruXMLLokal(ByVal aPathAndName As String, ByRef aZprava As String) As Boolean
        'serializace dat a vytvoření nového xml souboru
        Dim xmlSer As XmlSerializer = New XmlSerializer(GetType(Invoice))

        ' The helper may show a Yes/No dialog. It returns True when the user refuses to overwrite,
        ' and then the save stops with False while aZprava stays untouched. On Yes it deletes the
        ' old file first.
        If SouborJizExistuje(aPathAndName) Then
            Return False
        End If

        Try
            ' FileMode.Create creates the file, or truncates it if it reappeared after the
            ' existence check.
            Using targetStream As FileStream = New FileStream(aPathAndName, FileMode.Create)
                ' The writer encodes the output as UTF-8, and this encoding is what the XML
                ' declaration will state.
                Dim xmlWriter As XmlTextWriter = New XmlTextWriter(targetStream, System.Text.Encoding.UTF8)
                ' Serializes the whole object graph under its root element and namespace. Array
                ' members that are Nothing produce no element, and properties whose Specified flag
                ' is False are omitted.
                xmlSer.Serialize(xmlWriter, Me)
                targetStream.Close()
            End Using
            ' On success aZprava is not assigned, so callers should read it only after a False
            ' result.
            Return True
        Catch ex As Exception
            ' Any failure, such as a missing folder or a denied path, is reported as the full
            ' exception text rather than thrown.
            aZprava = ex.ToString()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Vyhledá a vloží certifikát do vytvořeného objektu
    ''' </summary>
    ''' <param name="aPathAndName">Umístění souboru</param>
    ''' <param name="aErrMassage">Návratová hodnota chybové hlášení</param>
    ''' <returns>Pokud je operace úspěšná, je vrácena hodnota true, jinak false</returns>
    Public Function Certifikace(ByVal aPathAndName As String, Optional ByRef aErrMassage As String = "") As Boolean

        ' This empty certificate is replaced by the user's choice below and serves only as the
        ' initial value.
        Dim cert As New X509Certificate2
        'vyhledání certifikátů v certifikačním úložišti
        Dim oXMLDoc = New XmlDocument
        Dim oXMLDocSert As XmlDocument

        Try
            ' The file is loaded before the certificate dialog opens, so an unreadable file fails
            ' without prompting the user.
            oXMLDoc.Load(aPathAndName)
            ' Shows an interactive selection with the given prompt. A Nothing result is treated as
            ' a cancelled selection.
            cert = Podepisovac.VyberCertifikatProPodepsani("Vyberte certifikát:")

            If cert Is Nothing Then
                ' A cancelled selection is a normal outcome: it is reported through the message
                ' parameter and no exception is raised.
                aErrMassage = "Uživatel zrušil výběr certifikátu."
                Return False
            End If

            ' Signs the loaded document with the chosen certificate. "Invoice" names the element
            ' that is passed to the signing helper.
            oXMLDocSert = Podepisovac.PodepsatInvoice(oXMLDoc, cert, "Invoice")
            ' The Append argument False overwrites the original file with the signed XML. Any
            ' formatting differences from the saved file come from OuterXml.
            My.Computer.FileSystem.WriteAllText(aPathAndName, oXMLDocSert.OuterXml, False)
            Return True
        Catch ex As Exception
            ' Errors from loading, signing or writing all end here as the exception text, and the
            ' method returns False.
            aErrMassage = ex.ToString()
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Validuje dle dodaného XSD
    ''' </summary>
    ''' <param name="aPathAndNameXML">Cesta a název souboru ke kontrole</param>
    ''' <param name="aPathAndNameXSD">Cesta a název souboru *.xsd</param>
    ''' <param name="aZprava">Výsledek zpracování</param>
    Public Function ValidaceSouboruXML(ByVal aPathAndNameXML As String, ByVal aPathAndNameXSD As String, ByRef aZprava As String) As Boolean
        ' These settings turn the reader into a schema-validating reader. Once a
        ' ValidationEventHandler is attached, schema errors are reported to the callback instead
        ' of being thrown.
        Dim xmlTeReadSettings As New XmlReaderSettings

        'vytvoření XMLReader objektu a završení operace
        xmlTeReadSettings.ValidationType = ValidationType.Schema
        With xmlTeReadSettings
            ' The XSD is registered for the target namespace of the invoice class. A file whose
            ' root uses a different namespace finds no matching declarations, so the schema rules
            ' are not applied to it. Errors in the XSD itself are raised here, outside the Try.
            .Schemas.Add("http://isdoc.cz/namespace/2013", aPathAndNameXSD)
            ' The flag is added with Or so the default flags stay set. Schemas embedded in the
            ' document are then also used for validation.
            .ValidationFlags = .ValidationFlags Or XmlSchemaValidationFlags.ProcessInlineSchema
        End With
        ' Every schema warning and error is passed to ValidationCallBack, which appends it to
        ' validateErrorString, and reading continues.
        AddHandler xmlTeReadSettings.ValidationEventHandler, New ValidationEventHandler(AddressOf ValidationCallBack)
        ' The reader is created outside the Try, so a missing XML file raises an exception to the
        ' caller instead of producing a message.
        Dim xmlValidatingReader As XmlReader = XmlReader.Create(aPathAndNameXML, xmlTeReadSettings)

        Try
            ' The buffer is cleared immediately before reading, so messages from an earlier
            ' validation on the same object do not carry over.
            validateErrorString = String.Empty
            ' Reading every node to the end is what drives validation. The loop body is empty
            ' because only the callbacks matter.
            Do While (xmlValidatingReader.Read())
            Loop
        Catch e As Exception
            'Ošetření chybové zprávy z validace 
            If validateErrorString <> String.Empty Then
                ' A line break is added only when earlier messages exist, so the text never starts
                ' with a blank line.
                validateErrorString = validateErrorString & Environment.NewLine
            End If
            ' Exceptions that still escape, for example malformed XML, are recorded like errors.
            ' Reading stops at that point, so later parts of the file are not checked.
            validateErrorString = validateErrorString & "   Chyba: " & e.Message
        Finally
            ' The reader is closed even after an exception, so the XML file is not left locked.
            xmlValidatingReader.Close()
            xmlTeReadSettings = Nothing
        End Try

        'Kontrola XML souboru s vytvořeným XSD schématem 
        If validateErrorString = String.Empty Then
            ' The method succeeds only if nothing at all was recorded. A single warning is enough
            ' to make it return False.
            ValidaceSouboruXML = True
            Return ValidaceSouboruXML
        End If

        ' On failure aZprava is overwritten with a header naming the file, followed by every
        ' collected message on its own line.
        aZprava = "Při kontrole souboru " & aPathAndNameXML & " byly nalezeny nedostatky: " & Environment.NewLine
        aZprava = aZprava & validateErrorString
        Return False
    End Function
    ''' <summary>
    ''' Handles the reader's validation events, so validation keeps running after each message. Each
    ''' message is tagged as a warning or an error by its severity.
    ''' </summary>
    Private Sub ValidationCallBack(ByVal sender As Object, ByVal args As ValidationEventArgs)
        If validateErrorString <> String.Empty Then
            validateErrorString &= Environment.NewLine
        End If
        If args.Severity = XmlSeverityType.Warning Then
            validateErrorString &= "   Varování: " & args.Message
        Else
            validateErrorString &= "   Chyba: " & args.Message
        End If
    End Sub
    ''' <summary>
    ''' Returns True only when the file exists and the user declines to replace it. It returns False
    ''' when there is no file or the file was deleted after the user confirmed.
    ''' </summary>
    Private Function SouborJizExistuje(ByVal aPathAndName As String) As Boolean
        Try
            ' The dialog appears only for an existing file, so a new path never prompts the user.
            If IO.File.Exists(aPathAndName) Then
                Dim aMsg As String = "Soubor " & aPathAndName & " již existuje. Chcete soubor přepsat?"
                ' The dialog is modal, so the save waits until the user answers.
                Dim answer As DialogResult = MessageBox.Show(aMsg, "Soubor existuje", MessageBoxButtons.YesNo, MessageBoxIcon.Information)

                If answer = DialogResult.Yes Then
                    ' Deleting right away means the old file is gone even if the serialization
                    ' that follows fails.
                    IO.File.Delete(aPathAndName)
                Else
                    Return True
                End If
            End If
        Catch ex As UnauthorizedAccessException
            ' This message is shown when the delete is refused, which the text ties to a read-only
            ' file.
            Dim aMsg As String = "Soubor " & aPathAndName & " nelze přepsat. Soubor má příznak 'Pouze ke čtení'."
            MessageBox.Show(aMsg, "Soubor nelze přepsat", MessageBoxButtons.OK, MessageBoxIcon.Error)
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Načte data objektu ze souboru
    ''' </summary>
    ''' <param name="aPathAndName">Umístění souboru</param>
    Public Function NactiZeSouboruXML(ByVal aPathAndName As String) As Invoice
        ' This serializer is used only in the Case Else branch for files in this class's own
        ' format.
        Dim xmlDeSer As XmlSerializer = New XmlSerializer(GetType(Invoice))
        Dim invoiceSoub As Invoice

        Try
            ' The file's XSD type decides how it is read. UBL and cross-industry documents go
            ' through conversion helpers, and every other type is deserialized directly into
            ' Invoice.
            Select Case EFaktura.GetXSDType(aPathAndName)
                ' All three UBL document kinds (invoice, credit note, debit note) share one
                ' conversion path.
                Case InfoOProjektu.EnXsdInvoiceType.InvoiceUBL2_1Type,
                     InfoOProjektu.EnXsdInvoiceType.CreditNoteUBL2_1Type,
                     InfoOProjektu.EnXsdInvoiceType.DebitNoteUBL2_1Type
                    ' The conversion helper's result is cast to Invoice, so a result of any other
                    ' type makes the cast fail and the exception handler below takes over.
                    invoiceSoub = CType(EFaktura.DeserializaceUBLInvoice(aPathAndName), Invoice)
                Case InfoOProjektu.EnXsdInvoiceType.InvoiceCrossIndustryD16B
                    invoiceSoub = CType(EFaktura.DeserializaceCrossIndustryInvoice(aPathAndName), Invoice)
                Case Else
                    Using sourceStream As New FileStream(aPathAndName, FileMode.Open, FileAccess.Read)
                        ' The result is a new object built from the file. Me is not changed, so
                        ' callers must use the returned Invoice.
                        invoiceSoub = CType(xmlDeSer.Deserialize(sourceStream), Invoice)
                        sourceStream.Close()
                    End Using
            End Select
        Catch ex As Exception
            ' Every failure, including format errors that have nothing to do with a missing file,
            ' is rethrown as FileNotFoundException. Its message comes from Err.Description.
            Throw New System.IO.FileNotFoundException("NačtizeSouboruXML " & Err.Description)
        End Try

        ' The result is built from the file rather than from Me, so the method can be called on
        ' any Invoice instance, such as a freshly created one.
        Return invoiceSoub
    End Function
    ''' <summary>
    ''' Vytvoří unikátní GUID
    ''' </summary>
    ''' <param name="aUcase">Malá písmena/velká písmena</param>
    Public Function NewGuid(ByVal aUcase As Boolean) As String
        ' Guid.ToString uses the default hyphenated format with lowercase hex digits, for example
        ' 8-4-4-4-12 groups, so only aUcase = True needs a conversion.
        Dim strGuid As Guid = System.Guid.NewGuid
        If Not aUcase Then
            ' The value is assigned to the function name and returned at End Function, which gives
            ' the same result as the Return in the other branch.
            NewGuid = strGuid.ToString
        Else
            Return strGuid.ToString.ToUpper
        End If
    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aOrderReferencesField"/> do pole OrderReferencesField typu OrderReferenceType
    ''' </summary>
    ''' <param name="aOrderReferencesField">Vkládaný záznam typu OrderReferenceType</param>
    Public Function OrderReferencesFieldAdd(ByVal aOrderReferencesField As OrderReferenceType) As Boolean

        ' Starting from False has no visible effect on any path: the method either returns True or
        ' throws.
        OrderReferencesFieldAdd = False
        ' The current length is reloaded from the array, and a Nothing array counts as 0. The
        ' count therefore matches the array even if OrderReferences was replaced through its
        ' property.
        countOrderReferencesField = GetLengthOrderReferencesField()
        countOrderReferencesField += 1
        Try
            ' ReDim Preserve copies the array into a new one of size count. With 2 existing items,
            ' count becomes 3, the array gets indices 0..2, and the new item goes into index 2.
            ReDim Preserve orderReferencesField(countOrderReferencesField - 1)
            ' Each call copies the whole array once, so adding n items one by one costs on the
            ' order of n² copies.
            orderReferencesField(countOrderReferencesField - 1) = aOrderReferencesField
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aDeliveryNoteReferencesField"/> do pole DeliveryNoteReferencesField typu DeliveryNoteReferenceType
    ''' </summary>
    ''' <param name="aDeliveryNoteReferencesField">Vkládaný záznam typu DeliveryNoteReferenceType</param>
    Public Function DeliveryNoteReferencesFieldAdd(ByVal aDeliveryNoteReferencesField As DeliveryNoteReferenceType) As Boolean

        DeliveryNoteReferencesFieldAdd = False
        ' As in OrderReferencesFieldAdd, the count is taken from the array itself, so an unset
        ' DeliveryNoteReferences begins at 0 and the first item lands at index 0.
        countDeliveryNoteReferencesField = GetLengthDeliveryNoteReferencesField()
        countDeliveryNoteReferencesField += 1
        Try
            ' The array grows by one and keeps its existing items. The new reference is placed at
            ' the last index.
            ReDim Preserve deliveryNoteReferencesField(countDeliveryNoteReferencesField - 1)
            deliveryNoteReferencesField(countDeliveryNoteReferencesField - 1) = aDeliveryNoteReferencesField
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aSupplementsListField"/> do pole SupplementsListField typu SupplementType
    ''' </summary>
    ''' <param name="aSupplementsListField">Vkládaný záznam typu SupplementType</param>
    Public Function SupplementsListFieldAdd(ByVal aSupplementsListField As SupplementType) As Boolean

        SupplementsListFieldAdd = False
        ' Gets the current supplement count, with 0 when the list is Nothing, before growing it by
        ' one.
        countSupplementsListField = GetLengthSupplementsListField()
        countSupplementsListField += 1
        Try
            ' This resize replaces supplementsListField with a new array. Any array reference a
            ' caller obtained earlier through SupplementsList keeps the old contents.
            ReDim Preserve supplementsListField(countSupplementsListField - 1)
            supplementsListField(countSupplementsListField - 1) = aSupplementsListField
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aInvoiceLineType"/> do pole InvoiceLinesField typu InvoiceLineType
    ''' </summary>
    ''' <param name="aInvoiceLineType">Vkládaný záznam typu InvoiceLineType</param>
    Public Function InvoiceLineTypeAdd(ByVal aInvoiceLineType As InvoiceLineType) As Boolean

        InvoiceLineTypeAdd = False
        ' The length comes from invoiceLinesField. With no lines yet it is 0, so the first line is
        ' stored at index 0.
        countInvoiceLineType = GetLengthInvoiceLineType()
        countInvoiceLineType += 1
        Try
            ' Lines are kept in insertion order, and that is the order in which XmlSerializer
            ' writes the InvoiceLine elements.
            ReDim Preserve invoiceLinesField(countInvoiceLineType - 1)
            invoiceLinesField(countInvoiceLineType - 1) = aInvoiceLineType
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aNonTaxedDepositsField"/> do pole NonTaxedDepositType typu NonTaxedDepositType
    ''' </summary>
    ''' <param name="aNonTaxedDepositsField">Vkládaný záznam typu </param>
    Public Function NonTaxedDepositsFieldAdd(ByVal aNonTaxedDepositsField As NonTaxedDepositType) As Boolean

        NonTaxedDepositsFieldAdd = False
        ' Gets the current count of untaxed deposits, with 0 when the array is Nothing, before
        ' adding one.
        countNonTaxedDepositsField = GetLengthNonTaxedDepositsField()
        countNonTaxedDepositsField += 1
        Try
            ' Grows the array by one while keeping its items, then stores the new deposit at the
            ' last index.
            ReDim Preserve nonTaxedDepositsField(countNonTaxedDepositsField - 1)
            nonTaxedDepositsField(countNonTaxedDepositsField - 1) = aNonTaxedDepositsField
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aTaxedDepositsField"/> do pole TaxedDeposits typu 
    ''' </summary>
    ''' <param name="aTaxedDepositsField">Vkládaný záznam typu </param>
    Public Function TaxedDepositsFieldAdd(ByVal aTaxedDepositsField As TaxedDepositType) As Boolean

        TaxedDepositsFieldAdd = False
        ' Gets the current count of taxed deposits, with 0 when the array is Nothing, before
        ' adding one.
        countTaxedDepositsField = GetLengthTaxedDepositsField()
        countTaxedDepositsField += 1
        Try
            ' Grows the array by one while keeping its items. The new deposit becomes the last
            ' TaxedDeposit element when serialized.
            ReDim Preserve taxedDepositsField(countTaxedDepositsField - 1)
            taxedDepositsField(countTaxedDepositsField - 1) = aTaxedDepositsField
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function

    ''' <summary>
    ''' Přidá hodnotu <paramref name="aEgovClassifiersField"/> do pole EgovClassifiersField typu String
    ''' </summary>
    ''' <param name="aEgovClassifiersField">Vkládaný záznam typu String</param>
    Public Function EgovClassifiersFieldAdd(ByVal aEgovClassifiersField As String) As Boolean
        EgovClassifiersFieldAdd = False
        ' The count is loaded through GetLengthEgovClassifiersField, so an unset classifier list
        ' begins at 0.
        Me.countEgovClassifiersField = GetLengthEgovClassifiersField()
        Me.countEgovClassifiersField += 1
        Try
            ' Because the array items are non-nullable, storing Nothing here does not add an
            ' EgovClassifier element when serialized.
            ReDim Preserve egovClassifiersField(Me.countEgovClassifiersField - 1)
            Me.egovClassifiersField(Me.countEgovClassifiersField - 1) = aEgovClassifiersField
            Return True
        Catch ex As Exception
            Throw ex
        End Try

    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aOriginalDocumentReferenceType"/> do pole OriginalDocumentReferencesField typu OriginalDocumentReferenceType
    ''' </summary>
    ''' <param name="aOriginalDocumentReferenceType">Vkládaný záznam typu OriginalDocumentReferenceType</param>
    Public Function OriginalDocumentReferencesFieldAdd(ByVal aOriginalDocumentReferenceType As OriginalDocumentReferenceType) As Boolean
        OriginalDocumentReferencesFieldAdd = False
        ' Gets the current count of original-document references, with 0 when the array is
        ' Nothing, before adding one.
        countOriginalDocumentReferencesField = GetLengthOriginalDocumentReferencesField()
        countOriginalDocumentReferencesField += 1
        Try
            ' Grows the array by one while keeping its items, then stores the new reference at the
            ' last index.
            ReDim Preserve originalDocumentReferencesField(countOriginalDocumentReferencesField - 1)
            originalDocumentReferencesField(countOriginalDocumentReferencesField - 1) = aOriginalDocumentReferenceType
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Přidá hodnotu <paramref name="aContractReferenceType"/> do pole ContractReferencesField typu ContractReferenceType
    ''' </summary>
    ''' <param name="aContractReferenceType">Vkládaný záznam typu ContractReferenceType</param>
    Public Function ContractReferencesFieldAdd(ByVal aContractReferenceType As ContractReferenceType) As Boolean
        ContractReferencesFieldAdd = False
        ' Gets the current count of contract references, with 0 when the array is Nothing, before
        ' adding one.
        countContractReferencesField = GetLengthContractReferencesField()
        countContractReferencesField += 1
        Try
            ' Grows the array by one while keeping its items, then stores the new reference at the
            ' last index.
            ReDim Preserve contractReferencesField(countContractReferencesField - 1)
            contractReferencesField(countContractReferencesField - 1) = aContractReferenceType
            Return True
        Catch ex As Exception
            Throw ex
        End Try
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole OrderReferencesField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Public Function GetItemOrderReferencesField(aIndex As Int32) As OrderReferenceType
        Dim ret As OrderReferenceType = Nothing
        Try
            ' Unlike the GetLength methods, this does not treat Nothing as empty. An unset array
            ' raises NullReferenceException, which is rethrown.
            countOrderReferencesField = orderReferencesField.Length
            ' Only the upper bound is checked. With 3 items and aIndex = 3, the message reports
            ' maximum index 2. A negative index reaches the array access and raises
            ' IndexOutOfRangeException.
            If aIndex > countOrderReferencesField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu orderReferencesField je mimo rozsah. Maximální index v seznamu orderReferencesField je " & countOrderReferencesField - 1 & ".")
            Else
                ret = orderReferencesField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole DeliveryNoteReferencesField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Public Function GetItemDeliveryNoteReferencesField(aIndex As Int32) As DeliveryNoteReferenceType
        Dim ret As DeliveryNoteReferenceType = Nothing
        Try
            ' Reading the length refreshes the shared count. If the array is Nothing, a
            ' NullReferenceException is thrown instead.
            countDeliveryNoteReferencesField = deliveryNoteReferencesField.Length
            ' For an empty array the maximum index in the message is -1, and every non-negative
            ' index is rejected.
            If aIndex > countDeliveryNoteReferencesField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu deliveryNoteReferencesField je mimo rozsah. Maximální index v seznamu deliveryNoteReferencesField je " & countDeliveryNoteReferencesField - 1 & ".")
            Else
                ret = deliveryNoteReferencesField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole SupplementsListField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Public Function GetItemSupplementsListField(aIndex As Int32) As SupplementType
        Dim ret As SupplementType = Nothing
        Try
            ' Refreshes the count from the array, and throws NullReferenceException when no
            ' supplement has been set.
            countSupplementsListField = supplementsListField.Length
            ' An index past the end produces a message that names the requested index and the
            ' highest valid one.
            If aIndex > countSupplementsListField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu supplementsListField je mimo rozsah. Maximální index v seznamu supplementsListField je " & countSupplementsListField - 1 & ".")
            Else
                ret = supplementsListField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole InvoiceLinesField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Public Function GetItemInvoiceLineType(aIndex As Int32) As InvoiceLineType
        Dim ret As InvoiceLineType = Nothing
        Try
            ' Refreshes the line count from invoiceLinesField, and throws when no lines have been
            ' set.
            countInvoiceLineType = invoiceLinesField.Length
            ' With 5 lines the valid indices are 0..4. Index 5 is rejected with a message saying
            ' the maximum is 4.
            If aIndex > countInvoiceLineType - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu invoiceLinesField je mimo rozsah. Maximální index v seznamu invoiceLinesField je " & countInvoiceLineType - 1 & ".")
            Else
                ret = invoiceLinesField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole NonTaxedDepositsField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Public Function GetItemNonTaxedDepositsField(aIndex As Int32) As NonTaxedDepositType
        Dim ret As NonTaxedDepositType = Nothing
        Try
            ' Refreshes the count of untaxed deposits from the array, and throws when no deposits
            ' have been set.
            countNonTaxedDepositsField = nonTaxedDepositsField.Length
            ' Only the upper bound is checked here. A negative index fails at the array access
            ' below.
            If aIndex > countNonTaxedDepositsField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu nonTaxedDepositsField je mimo rozsah. Maximální index v seznamu nonTaxedDepositsField je " & countNonTaxedDepositsField - 1 & ".")
            Else
                ret = nonTaxedDepositsField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole TaxedDepositsField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Public Function GetItemTaxedDepositsField(aIndex As Int32) As TaxedDepositType
        Dim ret As TaxedDepositType = Nothing
        Try
            ' Refreshes the count of taxed deposits from the array, and throws when no deposits
            ' have been set.
            countTaxedDepositsField = taxedDepositsField.Length
            ' An index past the end produces a message that names the requested index and the
            ' highest valid one.
            If aIndex > countTaxedDepositsField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu taxedDepositsField je mimo rozsah. Maximální index v seznamu taxedDepositsField je " & countTaxedDepositsField - 1 & ".")
            Else
                ret = taxedDepositsField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole EgovClassifiersField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Function GetItemEgovClassifiersField(ByVal aIndex As Integer) As String
        Dim ret As String = String.Empty
        Try
            ' Refreshes the classifier count, and throws NullReferenceException when no
            ' classifiers have been set.
            countEgovClassifiersField = egovClassifiersField.Length
            ' The String.Empty default is never returned on its own: the method either returns an
            ' array item or throws.
            If aIndex > countEgovClassifiersField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu egovClassifiersField je mimo rozsah. Maximální index v seznamu egovClassifiersField je " & countEgovClassifiersField - 1 & ".")
            Else
                ret = Me.egovClassifiersField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole OriginalDocumentReferencesField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Function GetItemOriginalDocumentReferencesField(ByVal aIndex As Integer) As OriginalDocumentReferenceType
        Dim ret As OriginalDocumentReferenceType = Nothing
        Try
            ' Refreshes the count of original-document references, and throws when none have been
            ' set.
            countOriginalDocumentReferencesField = originalDocumentReferencesField.Length
            ' An index past the end produces a message that names the requested index and the
            ' highest valid one.
            If aIndex > countOriginalDocumentReferencesField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu originalDocumentReferencesField je mimo rozsah. Maximální index v seznamu originalDocumentReferencesField je " & countOriginalDocumentReferencesField - 1 & ".")
            Else
                ret = Me.originalDocumentReferencesField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací <paramref name="aIndex"/> prvek z pole ContractReferencesField 
    ''' </summary>
    ''' <param name="aIndex">Požadovaný index</param>
    Function GetItemContractReferencesField(ByVal aIndex As Integer) As ContractReferenceType
        Dim ret As ContractReferenceType = Nothing
        Try
            ' Refreshes the count of contract references, and throws when none have been set.
            countContractReferencesField = contractReferencesField.Length
            ' An index past the end produces a message that names the requested index and the
            ' highest valid one.
            If aIndex > countContractReferencesField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu contractReferencesField je mimo rozsah. Maximální index v seznamu contractReferencesField je " & countContractReferencesField - 1 & ".")
            Else
                ret = Me.contractReferencesField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole OrderReferencesField 
    ''' </summary>
    Function GetLengthOrderReferencesField() As Integer
        Dim ret As Integer = 0
        Try
            ' Accessing Length on a Nothing array throws NullReferenceException. The handler below
            ' turns that into 0, so unset and empty arrays both report 0.
            ret = orderReferencesField.Length
        Catch ex As System.NullReferenceException
            ' Mapping Nothing to 0 is what lets the Add methods start a list that the deserializer
            ' or the caller never created.
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole DeliveryNoteReferencesField 
    ''' </summary>
    Function GetLengthDeliveryNoteReferencesField() As Integer
        Dim ret As Integer = 0
        Try
            ' A Nothing array gives 0 through the handler below. Any other exception is rethrown.
            ret = deliveryNoteReferencesField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole SupplementsListField 
    ''' </summary>
    Function GetLengthSupplementsListField() As Integer
        Dim ret As Integer = 0
        Try
            ' A Nothing array gives 0 through the handler below. Any other exception is rethrown.
            ret = supplementsListField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole InvoiceLinesField 
    ''' </summary>
    Function GetLengthInvoiceLineType() As Integer
        Dim ret As Integer = 0
        Try
            ' Returns the number of invoice lines, or 0 when invoiceLinesField is Nothing.
            ret = invoiceLinesField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole NonTaxedDepositsField 
    ''' </summary>
    Function GetLengthNonTaxedDepositsField() As Integer
        Dim ret As Integer = 0
        Try
            ' Returns the number of untaxed deposits, or 0 when the array is Nothing.
            ret = nonTaxedDepositsField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole taxedDepositsField 
    ''' </summary>
    Function GetLengthTaxedDepositsField() As Integer
        Dim ret As Integer = 0
        Try
            ' Returns the number of taxed deposits, or 0 when the array is Nothing.
            ret = taxedDepositsField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole EgovClassifiersField
    ''' </summary>	
    Function GetLengthEgovClassifiersField() As Integer
        Dim ret As Integer = 0
        Try
            ' Returns the number of classifiers, or 0 when the array is Nothing.
            ret = egovClassifiersField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole OriginalDocumentReferencesField
    ''' </summary>	
    Function GetLengthOriginalDocumentReferencesField() As Integer
        Dim ret As Integer = 0
        Try
            ' Returns the number of original-document references, or 0 when the array is Nothing.
            ret = originalDocumentReferencesField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function
    ''' <summary>
    ''' Vrací velikost pole ContractReferencesField
    ''' </summary>
    Function GetLengthContractReferencesField() As Integer
        Dim ret As Integer = 0
        Try
            ' Returns the number of contract references, or 0 when the array is Nothing.
            ret = contractReferencesField.Length
        Catch ex As System.NullReferenceException
            ret = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return ret
    End Function

    ''' <summary>
    ''' Vrací verzi verzi XML formátu faktury
    ''' </summary>
    Public Function GetInvoiceVersionString() As String
        Dim retInvoiceVersion As String = String.Empty
        ' Maps the version enum to its dotted text. Item531, for example, gives "5.3.1". A value
        ' that is not listed leaves the result as String.Empty.
        Select Case version
            Case VersionType.Item52
                retInvoiceVersion = "5.2"
            Case VersionType.Item521
                retInvoiceVersion = "5.2.1"
            Case VersionType.Item522
                retInvoiceVersion = "5.2.2"
            Case VersionType.Item523
                retInvoiceVersion = "5.2.3"
            Case VersionType.Item53
                retInvoiceVersion = "5.3"
            Case VersionType.Item531
                retInvoiceVersion = "5.3.1"
            Case VersionType.Item60
                retInvoiceVersion = "6.0"
            Case VersionType.Item601
                retInvoiceVersion = "6.0.1"
            Case VersionType.Item602
                retInvoiceVersion = "6.0.2"
        End Select
        Try
            Return retInvoiceVersion
        Catch ex As Exception
            Throw ex
        End Try
    End Function
#End Region

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://isdoc.cz/namespace/2013"), System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://isdoc.cz/namespace/2013", IsNullable:=False)>
Partial Public Class Invoice

    ''' <summary>
    ''' Backing fields for the XML-mapped properties. Each array field stays Nothing until it is
    ''' assigned or grown by an Add method.
    ''' </summary>
    Private documentTypeField As DocumentTypeType
    Private subDocumentTypeField As String
    Private subDocumentTypeOriginField As String
    Private targetConsolidatorField As String
    Private clientOnTargetConsolidatorField As String
    Private clientBankAccountField As String
    Private idField As String
    Private uUIDField As String
    Private egovFlagField As Boolean
    ''' <summary>
    ''' Paired with egovFlagField. XmlSerializer writes EgovFlag only when this is True, and sets it
    ''' to True when reading a file that contains the element.
    ''' </summary>
    Private egovFlagFieldSpecified As Boolean
    Private iSDS_IDField As String
    Private fileReferenceField As String
    Private referenceNumberField As String
    Private egovClassifiersField() As String
    Private issuingSystemField As String
    Private issueDateField As System.DateTime
    Private taxPointDateField As System.DateTime
    ''' <summary>
    ''' Paired with taxPointDateField. While it is False, TaxPointDate is left out of the XML
    ''' whatever date it holds.
    ''' </summary>
    Private taxPointDateFieldSpecified As Boolean
    Private vATApplicableField As Boolean
    ''' <summary>
    ''' Paired with vATApplicableField. While it is False, VATApplicable is left out of the XML even
    ''' though it defaults to False.
    ''' </summary>
    Private vATApplicableFieldSpecified As Boolean
    Private electronicPossibilityAgreementReferenceField As NoteType
    Private noteField As NoteType
    Private localCurrencyCodeField As String
    Private foreignCurrencyCodeField As String
    Private currRateField As Double
    Private refCurrRateField As Double
    Private extensionsField As ExtensionsType
    Private accountingSupplierPartyField As AccountingSupplierPartyType
    Private sellerSupplierPartyField As SellerSupplierPartyType
    Private accountingCustomerPartyField As AccountingCustomerPartyType
    Private buyerCustomerPartyField As BuyerCustomerPartyType
    Private orderReferencesField() As OrderReferenceType
    Private deliveryNoteReferencesField() As DeliveryNoteReferenceType
    Private originalDocumentReferencesField() As OriginalDocumentReferenceType
    Private contractReferencesField() As ContractReferenceType
    Private deliveryField As DeliveryType
    Private invoiceLinesField() As InvoiceLineType
    Private nonTaxedDepositsField() As NonTaxedDepositType
    Private taxedDepositsField() As TaxedDepositType
    Private taxTotalField As TaxTotalType
    Private legalMonetaryTotalField As LegalMonetaryTotalType
    Private paymentMeansField As PaymentMeansType
    Private supplementsListField() As SupplementType
    ''' <summary>
    ''' Receives an XML element that matches none of the declared members, so an unknown element can
    ''' survive a load and save.
    ''' </summary>
    Private anyField As System.Xml.XmlElement
    ''' <summary>
    ''' Serialized as the version attribute of the root element. The constructor sets it to Item601.
    ''' </summary>
    Private versionField As VersionType

    Public Property DocumentType() As DocumentTypeType
        Get
            Return Me.documentTypeField
        End Get
        Set
            Me.documentTypeField = value
        End Set
    End Property

    Public Property SubDocumentType() As String
        Get
            Return Me.subDocumentTypeField
        End Get
        Set
            Me.subDocumentTypeField = value
        End Set
    End Property

    Public Property SubDocumentTypeOrigin() As String
        Get
            Return Me.subDocumentTypeOriginField
        End Get
        Set
            Me.subDocumentTypeOriginField = value
        End Set
    End Property

    Public Property TargetConsolidator() As String
        Get
            Return Me.targetConsolidatorField
        End Get
        Set
            Me.targetConsolidatorField = value
        End Set
    End Property

    Public Property ClientOnTargetConsolidator() As String
        Get
            Return Me.clientOnTargetConsolidatorField
        End Get
        Set
            Me.clientOnTargetConsolidatorField = value
        End Set
    End Property

    Public Property ClientBankAccount() As String
        Get
            Return Me.clientBankAccountField
        End Get
        Set
            Me.clientBankAccountField = value
        End Set
    End Property

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property

    Public Property UUID() As String
        Get
            Return Me.uUIDField
        End Get
        Set
            Me.uUIDField = value
        End Set
    End Property

    Public Property EgovFlag() As Boolean
        Get
            Return Me.egovFlagField
        End Get
        Set
            Me.egovFlagField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps this flag out of the XML. XmlSerializer uses it by the Specified naming rule
    ''' to decide whether EgovFlag is written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property EgovFlagSpecified() As Boolean
        Get
            Return Me.egovFlagFieldSpecified
        End Get
        Set
            Me.egovFlagFieldSpecified = value
        End Set
    End Property

    Public Property ISDS_ID() As String
        Get
            Return Me.iSDS_IDField
        End Get
        Set
            Me.iSDS_IDField = value
        End Set
    End Property

    Public Property FileReference() As String
        Get
            Return Me.fileReferenceField
        End Get
        Set
            Me.fileReferenceField = value
        End Set
    End Property

    Public Property ReferenceNumber() As String
        Get
            Return Me.referenceNumberField
        End Get
        Set
            Me.referenceNumberField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element holding one EgovClassifier element per string. A Nothing
    ''' array writes no wrapper at all.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("EgovClassifier", IsNullable:=False)>
    Public Property EgovClassifiers() As String()
        Get
            Return Me.egovClassifiersField
        End Get
        Set
            Me.egovClassifiersField = value
        End Set
    End Property

    Public Property IssuingSystem() As String
        Get
            Return Me.issuingSystemField
        End Get
        Set
            Me.issuingSystemField = value
        End Set
    End Property

    ''' <summary>
    ''' DataType "date" writes only the calendar date, without time or zone. Any time part is lost
    ''' on a save and load.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
    Public Property IssueDate() As Date
        Get
            Return Me.issueDateField
        End Get
        Set
            Me.issueDateField = value
        End Set
    End Property

    ''' <summary>
    ''' Written as a date only. It appears in the XML only while TaxPointDateSpecified is True.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
    Public Property TaxPointDate() As Date
        Get
            Return Me.taxPointDateField
        End Get
        Set
            Me.taxPointDateField = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set to True together with TaxPointDate, or the date is not saved.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property TaxPointDateSpecified() As Boolean
        Get
            Return Me.taxPointDateFieldSpecified
        End Get
        Set
            Me.taxPointDateFieldSpecified = value
        End Set
    End Property

    Public Property VATApplicable() As Boolean
        Get
            Return Me.vATApplicableField
        End Get
        Set
            Me.vATApplicableField = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set to True for VATApplicable to be written, including when its value is False.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>
    Public Property VATApplicableSpecified() As Boolean
        Get
            Return Me.vATApplicableFieldSpecified
        End Get
        Set
            Me.vATApplicableFieldSpecified = value
        End Set
    End Property

    Public Property ElectronicPossibilityAgreementReference() As NoteType
        Get
            Return Me.electronicPossibilityAgreementReferenceField
        End Get
        Set
            Me.electronicPossibilityAgreementReferenceField = value
        End Set
    End Property

    Public Property Note() As NoteType
        Get
            Return Me.noteField
        End Get
        Set
            Me.noteField = value
        End Set
    End Property

    Public Property LocalCurrencyCode() As String
        Get
            Return Me.localCurrencyCodeField
        End Get
        Set
            Me.localCurrencyCodeField = value
        End Set
    End Property

    Public Property ForeignCurrencyCode() As String
        Get
            Return Me.foreignCurrencyCodeField
        End Get
        Set
            Me.foreignCurrencyCodeField = value
        End Set
    End Property

    Public Property CurrRate() As Double
        Get
            Return Me.currRateField
        End Get
        Set
            Me.currRateField = value
        End Set
    End Property

    Public Property RefCurrRate() As Double
        Get
            Return Me.refCurrRateField
        End Get
        Set
            Me.refCurrRateField = value
        End Set
    End Property

    Public Property Extensions() As ExtensionsType
        Get
            Return Me.extensionsField
        End Get
        Set
            Me.extensionsField = value
        End Set
    End Property

    Public Property AccountingSupplierParty() As AccountingSupplierPartyType
        Get
            Return Me.accountingSupplierPartyField
        End Get
        Set
            Me.accountingSupplierPartyField = value
        End Set
    End Property

    Public Property SellerSupplierParty() As SellerSupplierPartyType
        Get
            Return Me.sellerSupplierPartyField
        End Get
        Set
            Me.sellerSupplierPartyField = value
        End Set
    End Property

    Public Property AccountingCustomerParty() As AccountingCustomerPartyType
        Get
            Return Me.accountingCustomerPartyField
        End Get
        Set
            Me.accountingCustomerPartyField = value
        End Set
    End Property

    Public Property BuyerCustomerParty() As BuyerCustomerPartyType
        Get
            Return Me.buyerCustomerPartyField
        End Get
        Set
            Me.buyerCustomerPartyField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one OrderReference child per array item. Null items are
    ''' not allowed.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("OrderReference", IsNullable:=False)>
    Public Property OrderReferences() As OrderReferenceType()
        Get
            Return Me.orderReferencesField
        End Get
        Set
            Me.orderReferencesField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one DeliveryNoteReference child per array item.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("DeliveryNoteReference", IsNullable:=False)>
    Public Property DeliveryNoteReferences() As DeliveryNoteReferenceType()
        Get
            Return Me.deliveryNoteReferencesField
        End Get
        Set
            Me.deliveryNoteReferencesField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one OriginalDocumentReference child per array item.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("OriginalDocumentReference", IsNullable:=False)>
    Public Property OriginalDocumentReferences() As OriginalDocumentReferenceType()
        Get
            Return Me.originalDocumentReferencesField
        End Get
        Set
            Me.originalDocumentReferencesField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one ContractReference child per array item.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("ContractReference", IsNullable:=False)>
    Public Property ContractReferences() As ContractReferenceType()
        Get
            Return Me.contractReferencesField
        End Get
        Set
            Me.contractReferencesField = value
        End Set
    End Property

    Public Property Delivery() As DeliveryType
        Get
            Return Me.deliveryField
        End Get
        Set
            Me.deliveryField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one InvoiceLine child per array item, in array order.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("InvoiceLine", IsNullable:=False)>
    Public Property InvoiceLines() As InvoiceLineType()
        Get
            Return Me.invoiceLinesField
        End Get
        Set
            Me.invoiceLinesField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one NonTaxedDeposit child per array item.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("NonTaxedDeposit", IsNullable:=False)>
    Public Property NonTaxedDeposits() As NonTaxedDepositType()
        Get
            Return Me.nonTaxedDepositsField
        End Get
        Set
            Me.nonTaxedDepositsField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one TaxedDeposit child per array item.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("TaxedDeposit", IsNullable:=False)>
    Public Property TaxedDeposits() As TaxedDepositType()
        Get
            Return Me.taxedDepositsField
        End Get
        Set
            Me.taxedDepositsField = value
        End Set
    End Property

    Public Property TaxTotal() As TaxTotalType
        Get
            Return Me.taxTotalField
        End Get
        Set
            Me.taxTotalField = value
        End Set
    End Property

    Public Property LegalMonetaryTotal() As LegalMonetaryTotalType
        Get
            Return Me.legalMonetaryTotalField
        End Get
        Set
            Me.legalMonetaryTotalField = value
        End Set
    End Property

    Public Property PaymentMeans() As PaymentMeansType
        Get
            Return Me.paymentMeansField
        End Get
        Set
            Me.paymentMeansField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a wrapper element with one Supplement child per array item.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("Supplement", IsNullable:=False)>
    Public Property SupplementsList() As SupplementType()
        Get
            Return Me.supplementsListField
        End Get
        Set
            Me.supplementsListField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlAnyElement binds this property to an element the other members do not match. Because it
    ''' holds one XmlElement, only one such element is kept.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()>
    Public Property Any() As System.Xml.XmlElement
        Get
            Return Me.anyField
        End Get
        Set
            Me.anyField = value
        End Set
    End Property

    ''' <summary>
    ''' Written as an attribute of the root Invoice element rather than as a child element.
    ''' GetInvoiceVersionString reads it to produce the dotted version text.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()>
    Public Property version() As VersionType
        Get
            Return Me.versionField
        End Get
        Set
            Me.versionField = value
        End Set
    End Property

End Class
