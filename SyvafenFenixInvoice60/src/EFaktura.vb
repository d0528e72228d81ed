' Reads an electronic invoice XML file and turns it into one Invoice object, whether the file
' holds a UBL invoice, a UBL credit note or a Cross Industry Invoice. GetXSDType inspects the root
' namespace so a caller can pick one of the two Friend entry points. Each entry point deserialises
' the file through an external connector and hands the typed tree to a fill routine. The fill
' routine creates the Invoice and calls private setters in a fixed order for header amounts,
' payment terms, parties, lines, allowances and references. The setters keep no shared fields and
' pass the target Invoice and flags as arguments. In the Cross Industry path, the foreign-currency
' flag must come from the header-amount setter before the tax, line and allowance setters read it.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Xml
Imports Syvafen.Fenix.UBL
Imports Syvafen.Fenix.UBL.CUBL
Imports Syvafen.Fenix.IndustryInvoice16BUnCefact
Imports Syvafen.Fenix.IndustryInvoice.CrossIndustryInvoiceConnector

''' <summary>
''' Holds only Shared members and declares no fields, so the class itself keeps nothing between
''' calls and each conversion builds its own Invoice from scratch.
''' </summary>
Public Class EFaktura

    ''' <summary>
    ''' Pomocí XmlDocument zjistí, o jaké XSD jde
    ''' </summary>
    ''' <param name="aFileName">Název souboru</param>
    ''' <returns>Enumeraci s definovaným XSD-schémátem</returns>
    Public Shared Function GetXSDType(ByVal aFileName As String) As InfoOProjektu.EnXsdInvoiceType
        Dim xDoc As New XmlDocument
        ' NonType stays the result when the file loads but its root namespace contains none of the
        ' marker strings tested below, so callers must handle it as "format not recognised" rather
        ' than as an error.
        Dim xsdType As InfoOProjektu.EnXsdInvoiceType = InfoOProjektu.EnXsdInvoiceType.NonType


        xDoc.PreserveWhitespace = True
        Try

            ' Only FileNotFoundException is caught around the load; malformed XML or other I/O
            ' errors reach the caller as they are, without the message rewrite done below.
            xDoc.Load(aFileName)
            Dim namespaceToCheck As String = String.Empty

            namespaceToCheck = xDoc.DocumentElement.NamespaceURI
            ' IndexOf must return more than zero, so a marker counts only when it does not start
            ' the namespace text. The branches are tested in order and the first hit wins, so a
            ' namespace containing the invoice marker yields InvoiceUBL2_1Type even if a later
            ' marker also appears in it.
            If namespaceToCheck.IndexOf("schema:xsd:Invoice-2") > 0 Then
                xsdType = InfoOProjektu.EnXsdInvoiceType.InvoiceUBL2_1Type
            ElseIf namespaceToCheck.IndexOf("schema:xsd:CreditNote-2") > 0 Then
                xsdType = InfoOProjektu.EnXsdInvoiceType.CreditNoteUBL2_1Type
            ElseIf namespaceToCheck.IndexOf("schema:xsd:DebitNote-2") > 0 Then
                xsdType = InfoOProjektu.EnXsdInvoiceType.DebitNoteUBL2_1Type
            ElseIf namespaceToCheck.IndexOf("standard:CrossIndustryInvoice") > 0 Then
                xsdType = InfoOProjektu.EnXsdInvoiceType.InvoiceCrossIndustryD16B
            ElseIf namespaceToCheck.IndexOf("isdoc.cz") > 0 Then
                xsdType = InfoOProjektu.EnXsdInvoiceType.ISDOCNotVersion
            End If

        Catch ex As IO.FileNotFoundException
            ' The replacement exception carries only text: the file name, a fixed phrase and
            ' Err.Description, which inside this Catch holds the caught exception's message. The
            ' original exception is not attached as an inner exception, so its stack trace is lost
            ' to callers.
            Throw New IO.FileNotFoundException("Soubor " & aFileName & " nebyl nalezen " &
            "nebo se nepodařilo rozpoznat typ xsd." & Err.Description)
        End Try

        Return xsdType

    End Function

    ''' <summary>
    ''' Entry point for UBL files. The connector reports which UBL document kind the file holds and
    ''' returns the deserialised object; the matching fill routine turns it into an Invoice.
    ''' Failures anywhere below, including inside the fill routines, are rethrown as
    ''' FileNotFoundException with this routine's prefix in front of the inner message, so a caller
    ''' may see a chain such as "DeserializaceUBLInvoiceL _NaplnIsdocZUBLInvoice" followed by the
    ''' original text.
    ''' </summary>
    Friend Shared Function DeserializaceUBLInvoice(ByVal aFileName As String) As Invoice
        Dim UBLType As EnUBLXsdType = Nothing
        Dim UBLInvoice As Object = Nothing
        Dim invoice60 As Invoice = Nothing
        Try
            CUBL.GetClassType(aFileName, UBLType, UBLInvoice)
            ' UBLType alone decides which cast is attempted; if it disagrees with the object's
            ' real class, CType throws an InvalidCastException, which the Catch below turns into
            ' the wrapped exception.
            Select Case UBLType
                Case EnUBLXsdType.CreditNote
                    ' A credit note is converted into the same Invoice type as an invoice; only
                    ' its document type code, read from CreditNoteTypeCode through the same code
                    ' map, tells the two apart afterwards.
                    invoice60 = _NaplnIsdocZUBLCreditNote(CType(UBLInvoice, Syvafen.Fenix.UBL.CreditNoteType))
                Case EnUBLXsdType.DebitNote
                    Dim debitNote As Syvafen.Fenix.UBL.DebitNoteType
                    debitNote = CType(UBLInvoice, Syvafen.Fenix.UBL.DebitNoteType)
                Case EnUBLXsdType.Invoice
                    invoice60 = _NaplnIsdocZUBLInvoice(CType(UBLInvoice, Syvafen.Fenix.UBL.InvoiceType))
            End Select
        Catch ex As Exception
            Throw New IO.FileNotFoundException("DeserializaceUBLInvoiceL " & Err.Description)
        End Try

        Return invoice60
    End Function

    ''' <summary>
    ''' Entry point for Cross Industry Invoice files: the connector fills typedInvoice from the file
    ''' and _NaplnIsdocIndustryInvoice converts it. As in the UBL entry point, every failure is
    ''' rewrapped, adding this routine's name in front of whatever prefixes the inner routines
    ''' already added.
    ''' </summary>
    Friend Shared Function DeserializaceCrossIndustryInvoice(ByVal aFileName As String) As Invoice
        Dim invoice60 As Invoice = Nothing
        Dim typedInvoice As New Syvafen.Fenix.IndustryInvoice16BUnCefact.CrossIndustryInvoiceType
        Try
            Syvafen.Fenix.IndustryInvoice.CrossIndustryInvoiceConnector.GetClassCrossIndustryInvoiceType(aFileName, typedInvoice)
            invoice60 = _NaplnIsdocIndustryInvoice(typedInvoice)
        Catch ex As Exception
            Throw New IO.FileNotFoundException("DeserializaceCrossIndustryInvoice " & Err.Description)
        End Try

        Return invoice60

    End Function

    ''' <summary>
    ''' Builds the Invoice from a Cross Industry tree: identity and dates first, then a fixed
    ''' sequence of setters, then the VAT flag. A Nothing argument returns a fresh Invoice with no
    ''' UUID or other data instead of failing, so callers cannot tell an empty input from an empty
    ''' document by an exception.
    ''' </summary>
    Private Shared Function _NaplnIsdocIndustryInvoice(ByVal aInvoiceObj As Syvafen.Fenix.IndustryInvoice16BUnCefact.CrossIndustryInvoiceType) As Invoice

        Dim invoice60 As New Invoice
        ' The culture is used with ParseExact and a fixed digit pattern, so every date here must
        ' be exactly eight digits in year, month, day order. A value with separators, a time part
        ' or a different length throws FormatException, which the Catch below wraps and which
        ' aborts the whole conversion.
        Dim cultureSyvafen As New System.Globalization.CultureInfo("en-US")
        Dim dateString As New DateTimeTypeDateTimeString
        ' jeCiziMena is filled by _SetCastkyHlavickaIsDocFromIndustryInvoice through ByRef and
        ' then read by the tax, line and allowance setters; isVat is filled by the tax-summary
        ' setter and copied into VATApplicable at the end.
        Dim jeCiziMena As Boolean = False
        Dim isVat As Boolean = False
        Try
            If Not aInvoiceObj Is Nothing Then
                ' The UUID comes from the Invoice's own NewGuid helper rather than from any
                ' identifier in the source document, which only supplies the ID below.
                invoice60.UUID = invoice60.NewGuid(True)
                ' The label distinguishes this Cross Industry path from the UBL path, whose label
                ' lacks the suffix in parentheses, so the issuing system shows which converter
                ' produced the Invoice.
                invoice60.IssuingSystem = "Syvafen Solutions, Fenix - EFaktura(CrossIdustryInv16B)"

                'Typovani a priprava promennych
                'Cast HLAVICFAKTURY
                If Not aInvoiceObj.ExchangedDocument Is Nothing Then
                    If Not aInvoiceObj.ExchangedDocument.ID Is Nothing Then
                        invoice60.ID = aInvoiceObj.ExchangedDocument.ID.Value
                    End If
                    If Not aInvoiceObj.ExchangedDocument.IssueDateTime Is Nothing Then
                        ' The Item choice of IssueDateTime is cast to the date-string form; a
                        ' document carrying the other choice there makes CType throw and the
                        ' conversion fail.
                        dateString = CType(aInvoiceObj.ExchangedDocument.IssueDateTime.Item, DateTimeTypeDateTimeString)
                        invoice60.IssueDate = DateTime.ParseExact(dateString.Value, "yyyyMMdd", cultureSyvafen)
                    End If
                End If

                If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing _
                    AndAlso Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing Then
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.ApplicableTradeTax Is Nothing Then
                        ' Only the first header trade tax is checked for a tax point date; later
                        ' entries are ignored here, although the tax-summary setter walks all of
                        ' them.
                        Dim tax As TradeTaxType = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.ApplicableTradeTax(0)
                        If Not tax Is Nothing Then
                            If Not tax.TaxPointDate Is Nothing Then
                                dateString = CType(tax.TaxPointDate.Item, DateTimeTypeDateTimeString)
                                invoice60.TaxPointDate = DateTime.ParseExact(dateString.Value, "yyyyMMdd", cultureSyvafen)
                                ' Following the XmlSerializer Specified convention, the flag marks
                                ' the optional date as present; when no tax point date is found,
                                ' both the date and the flag stay at their defaults.
                                invoice60.TaxPointDateSpecified = True
                            End If
                        End If
                    End If
                End If

                If Not aInvoiceObj.ExchangedDocument Is Nothing Then
                    If Not aInvoiceObj.ExchangedDocument.TypeCode Is Nothing Then
                        ' TypeCode text is mapped to a small integer category by
                        ' _DejTypDokladuISDOC; an unknown or non-numeric code falls back to
                        ' category 0.
                        invoice60.DocumentType = _DejTypDokladuISDOC(aInvoiceObj.ExchangedDocument.TypeCode.Value)
                    End If
                    If Not aInvoiceObj.ExchangedDocument.IncludedNote Is Nothing Then
                        ' Only the first note and its first content element are copied; further
                        ' notes and content parts are dropped. An empty IncludedNote or Content
                        ' array throws IndexOutOfRangeException here, which the Catch wraps.
                        If Not aInvoiceObj.ExchangedDocument.IncludedNote(0).Content Is Nothing Then
                            invoice60.Note = New NoteType
                            invoice60.Note.Value = aInvoiceObj.ExchangedDocument.IncludedNote(0).Content(0).Value
                        End If

                    End If
                End If

                ' Must run first among the setters because it sets jeCiziMena, which every later
                ' setter receiving the flag uses to choose between local and Curr amount fields.
                ' If the header monetary summation is missing, the flag keeps its False default
                ' and all amounts are treated as local CZK.
                _SetCastkyHlavickaIsDocFromIndustryInvoice(aInvoiceObj, jeCiziMena, invoice60)
                _SetPlatebniPodminkyIsDocFromIndustryInvoice(aInvoiceObj, invoice60)
                _SetDodavatelIsDocFromIndustryInvoice(aInvoiceObj, invoice60)
                _SetOdberatelIsDocFromIndustryInvoice(aInvoiceObj, invoice60)
                ' isVat comes back True when any header tax entry has a positive rate. Item lines
                ' are added before allowance rows, so the finished line list holds item lines with
                ' IDs "0", "1" and so on, followed by allowance or charge rows with IDs such as
                ' "0S" or "1P".
                _SetVysouctovaniDaneIsDocFromIndustryInvoice(aInvoiceObj, jeCiziMena, invoice60, isVat)
                'Cast radkyFaktury
                _SetRadkyFakturyIsDocFromIndustryInvoice(aInvoiceObj, jeCiziMena, invoice60)

                'Cast PrirazkySrazky
                _SetPrirazkySrazkyIsDocFromIndustryInvoice(aInvoiceObj, jeCiziMena, invoice60)

                'Cast VazebniDoklady
                _SetVazebniDokladyIsDocFromIndustryInvoice(aInvoiceObj, invoice60)

                ' An order reference is added only when the buyer order document carries an
                ' issuer-assigned ID; otherwise the Invoice has no order reference from this path.
                _SetObjednavkyPrijateIdIsDocFromIndustryInvoice(aInvoiceObj, invoice60)

                invoice60.VATApplicable = isVat
                invoice60.VATApplicableSpecified = True
                ' The agreement reference is always a single space, never taken from the source,
                ' so the element is present but blank on every converted Cross Industry invoice.
                invoice60.ElectronicPossibilityAgreementReference = New NoteType
                invoice60.ElectronicPossibilityAgreementReference.Value = " "
            End If
        Catch ex As Exception
            ' Setter failures arrive here already wrapped, so the message grows by one
            ' routine-name prefix per level while the inner exception objects are discarded.
            Throw New IO.FileNotFoundException("_NaplnIsdocIndustryInvoice " & Err.Description)
        End Try
        Return invoice60
    End Function


    ''' <summary>
    ''' Builds an Invoice from a UBL invoice. ID and IssueDate are cast and read without Nothing
    ''' checks, so a document lacking either fails with a wrapped exception. The order of setters
    ''' matters: the supplier first, because the domestic check reads it, then header amounts,
    ''' notes, payments, item lines, and finally allowances and references appended after the item
    ''' lines.
    ''' </summary>
    Private Shared Function _NaplnIsdocZUBLInvoice(ByVal aInvoiceObj As Syvafen.Fenix.UBL.InvoiceType) As Invoice

        Dim invoice60 As New Invoice
        Dim jeTuzemskyDodavatel As Boolean = False
        Try
            If Not aInvoiceObj Is Nothing Then

                With invoice60
                    .UUID = invoice60.NewGuid(True)
                    .IssuingSystem = "Syvafen Solutions, Fenix - EFaktura"

                    .ID = CType(aInvoiceObj.ID, Syvafen.Fenix.UBL.IdentifierType).Value
                    .IssueDate = CType(aInvoiceObj.IssueDate, Syvafen.Fenix.UBL.DateType).Value


                    ' IsDate guards against a tax point date whose value does not convert to a
                    ' date; in that case the optional date and its Specified flag stay unset.
                    If Not aInvoiceObj.TaxPointDate Is Nothing AndAlso IsDate(CType(aInvoiceObj.TaxPointDate, Syvafen.Fenix.UBL.DateType).Value) Then
                        .TaxPointDate = CType(aInvoiceObj.TaxPointDate, Syvafen.Fenix.UBL.DateType).Value
                        .TaxPointDateSpecified = True
                    End If



                    ' The supplier must be filled before _JeDodavatelIsdocTuzemsky runs, since
                    ' that function dereferences AccountingSupplierParty.Party, which a fresh
                    ' Invoice does not have, and would throw.
                    _SetDodavatelIsdocFromUBLDocument(aInvoiceObj, invoice60)
                    jeTuzemskyDodavatel = _JeDodavatelIsdocTuzemsky(invoice60)

                    If Not aInvoiceObj.InvoiceTypeCode Is Nothing Then
                        .DocumentType = _DejTypDokladuISDOC(CType(aInvoiceObj.InvoiceTypeCode, Syvafen.Fenix.UBL.CodeType).Value)
                    End If

                    ' Header amounts choose local or foreign fields from the document currency
                    ' code, with CZK as default when the code is missing. The line setters repeat
                    ' the currency test themselves and do not read the result stored here.
                    _SetCastkyHlavickaIsdocFromUBLDocument(aInvoiceObj, invoice60)

                    ' A NoteType is created even when the source has no note, so the Invoice
                    ' always carries a note object, empty in that case; only the first source note
                    ' is copied.
                    If .Note Is Nothing Then .Note = New NoteType
                    If Not aInvoiceObj.Note Is Nothing Then
                        .Note.Value = CType(aInvoiceObj.Note(0), Syvafen.Fenix.UBL.TextType).Value

                        'nahore v hlavicce faktury tam je i note ale nema LanguageID
                    End If
                    _SetPlatebniPodminkyIsdocFromUBLDocument(aInvoiceObj, invoice60)
                    '------------------------------
                    _SetRadkyFakturyIsdocFromUBLInvoice(aInvoiceObj, invoice60, jeTuzemskyDodavatel)

                    ' Allowances and charges are added as further lines after the item lines, so
                    ' in the Invoice's line list they follow every UBL line.
                    _SetPrirazkySrazkyFromUBLDocument(aInvoiceObj, invoice60)

                    ' Billing references become original-document references and the single order
                    ' reference becomes an order reference; each setter adds its entries through
                    ' the Invoice's FieldAdd methods.
                    _SetVazebniDokladyIsdocFromUBLDocument(aInvoiceObj, invoice60)
                    _SetVazbaObjednavkyIsdocFromUBLDocument(aInvoiceObj, invoice60)
                End With
            End If


        Catch ex As Exception
            Throw New IO.FileNotFoundException("_NaplnIsdocZUBLInvoice " & Err.Description)
        End Try
        Return invoice60
    End Function

    ''' <summary>
    ''' Mirrors _NaplnIsdocZUBLInvoice step for step for a UBL credit note. The differences are the
    ''' type code field, the credit-note line setter, which reads CreditNoteLine and
    ''' CreditedQuantity, and the payment setter, which applies the document-level due date fallback
    ''' only to invoices.
    ''' </summary>
    Private Shared Function _NaplnIsdocZUBLCreditNote(ByVal aCreditNoteObj As Syvafen.Fenix.UBL.CreditNoteType) As Invoice
        Dim invoice60 As New Invoice
        Dim jeTuzemskyDodavatel As Boolean = False
        Try
            If Not aCreditNoteObj Is Nothing Then

                With invoice60
                    .UUID = invoice60.NewGuid(True)
                    .IssuingSystem = "Syvafen Solutions, Fenix - EFaktura"

                    .ID = CType(aCreditNoteObj.ID, Syvafen.Fenix.UBL.IdentifierType).Value
                    .IssueDate = CType(aCreditNoteObj.IssueDate, Syvafen.Fenix.UBL.DateType).Value

                    If Not aCreditNoteObj.TaxPointDate Is Nothing AndAlso IsDate(CType(aCreditNoteObj.TaxPointDate, Syvafen.Fenix.UBL.DateType).Value) Then
                        .TaxPointDate = CType(aCreditNoteObj.TaxPointDate, Syvafen.Fenix.UBL.DateType).Value
                        .TaxPointDateSpecified = True
                    End If


                    _SetDodavatelIsdocFromUBLDocument(aCreditNoteObj, invoice60)
                    jeTuzemskyDodavatel = _JeDodavatelIsdocTuzemsky(invoice60)

                    If Not aCreditNoteObj.CreditNoteTypeCode Is Nothing Then
                        .DocumentType = _DejTypDokladuISDOC(CType(aCreditNoteObj.CreditNoteTypeCode, Syvafen.Fenix.UBL.CodeType).Value)
                    End If

                    _SetCastkyHlavickaIsdocFromUBLDocument(aCreditNoteObj, invoice60)

                    If .Note Is Nothing Then .Note = New NoteType
                    If Not aCreditNoteObj.Note Is Nothing Then
                        .Note.Value = CType(aCreditNoteObj.Note(0), Syvafen.Fenix.UBL.TextType).Value

                        'nahore v hlavicce faktury tam je i note ale nema LanguageID
                    End If
                    _SetPlatebniPodminkyIsdocFromUBLDocument(aCreditNoteObj, invoice60)
                    '------------------------------
                    _SetRadkyFakturyIsdocFromUBLCreditNote(aCreditNoteObj, invoice60, jeTuzemskyDodavatel)

                    _SetPrirazkySrazkyFromUBLDocument(aCreditNoteObj, invoice60)

                    _SetVazebniDokladyIsdocFromUBLDocument(aCreditNoteObj, invoice60)
                    _SetVazbaObjednavkyIsdocFromUBLDocument(aCreditNoteObj, invoice60)
                End With
            End If


        Catch ex As Exception
            Throw New IO.FileNotFoundException("_NaplnIsdocZUBLCreditNote " & Err.Description)
        End Try
        Return invoice60
    End Function

    ''' <summary>
    ''' Declared with Object so one routine reads both InvoiceType and CreditNoteType: under Option
    ''' Strict Off the member names are resolved at run time, and a member the object lacks throws
    ''' MissingMemberException.
    ''' </summary>
    Private Shared Sub _SetCastkyHlavickaIsdocFromUBLDocument(ByVal aInvoiceObj As Object, ByRef retInvoice60 As Invoice)

        Dim cizi_mena As String
        ' A missing currency code defaults to CZK, so such a document is treated as local and its
        ' amounts go to the plain fields.
        If aInvoiceObj.DocumentCurrencyCode IsNot Nothing Then
            cizi_mena = aInvoiceObj.DocumentCurrencyCode.Value
        Else
            cizi_mena = "CZK"
        End If

        With retInvoice60
            ' The test trims and upper-cases, but the stored code is only trimmed: "czk " stores
            ' LocalCurrencyCode "czk", and " eur" stores ForeignCurrencyCode "eur" with
            ' LocalCurrencyCode empty. A blank code leaves both codes empty, and since the
            ' branches below test LocalCurrencyCode, its amounts go to the Curr fields.
            If UCase(Trim(cizi_mena)) = "CZK" Then
                .LocalCurrencyCode = Trim(cizi_mena)
                .ForeignCurrencyCode = ""
            Else
                .LocalCurrencyCode = ""
                .ForeignCurrencyCode = Trim(cizi_mena)
            End If

            ' An existing LegalMonetaryTotal on the target is reused; the source
            ' LegalMonetaryTotal is dereferenced without a check below, so a document without it
            ' fails.
            If .LegalMonetaryTotal Is Nothing Then .LegalMonetaryTotal = New LegalMonetaryTotalType

            If aInvoiceObj.LegalMonetaryTotal.TaxInclusiveAmount IsNot Nothing Then
                ' Local amounts go into the plain fields; foreign amounts go into the Curr fields
                ' and set their Specified flags. Only these three totals are copied here; the
                ' payable amount is not set by the UBL path.
                If .LocalCurrencyCode <> "" Then
                    .LegalMonetaryTotal.TaxInclusiveAmount = aInvoiceObj.LegalMonetaryTotal.TaxInclusiveAmount.Value
                Else
                    .LegalMonetaryTotal.TaxInclusiveAmountCurr = aInvoiceObj.LegalMonetaryTotal.TaxInclusiveAmount.Value
                    .LegalMonetaryTotal.TaxInclusiveAmountCurrSpecified = True
                End If
            End If
            If aInvoiceObj.LegalMonetaryTotal.TaxExclusiveAmount IsNot Nothing Then
                If .LocalCurrencyCode <> "" Then
                    .LegalMonetaryTotal.TaxExclusiveAmount = aInvoiceObj.LegalMonetaryTotal.TaxExclusiveAmount.Value
                Else
                    .LegalMonetaryTotal.TaxExclusiveAmountCurr = aInvoiceObj.LegalMonetaryTotal.TaxExclusiveAmount.Value
                    .LegalMonetaryTotal.TaxExclusiveAmountCurrSpecified = True
                End If
            End If
            ' Rounding is the one local amount here that also sets a Specified flag, so a local
            ' rounding of 0 is still marked as present.
            If aInvoiceObj.LegalMonetaryTotal.PayableRoundingAmount IsNot Nothing Then
                If .LocalCurrencyCode <> "" Then
                    .LegalMonetaryTotal.PayableRoundingAmount = aInvoiceObj.LegalMonetaryTotal.PayableRoundingAmount.Value
                    .LegalMonetaryTotal.PayableRoundingAmountSpecified = True
                Else
                    .LegalMonetaryTotal.PayableRoundingAmountCurr = aInvoiceObj.LegalMonetaryTotal.PayableRoundingAmount.Value
                    .LegalMonetaryTotal.PayableRoundingAmountCurrSpecified = True
                End If
            End If
        End With

    End Sub

    ''' <summary>
    ''' Adds one original-document reference per billing reference, in source order. An entry
    ''' without InvoiceDocumentReference still adds an empty reference, so the count matches the
    ''' source array; ID and IssueDate are each copied only when present.
    ''' </summary>
    Private Shared Sub _SetVazebniDokladyIsdocFromUBLDocument(ByVal aInvoiceObj As Object, ByRef retInvoice60 As Invoice)
        Dim billingRefLoop As Object
        Dim orgDocRefType As OriginalDocumentReferenceType

        If Not aInvoiceObj.BillingReference Is Nothing Then
            With retInvoice60
                ' The counter is declared as Object, so the loop and the array indexing are
                ' late-bound; this only compiles under Option Strict Off.
                For billingRefLoop = 0 To aInvoiceObj.BillingReference.Length - 1
                    orgDocRefType = New OriginalDocumentReferenceType
                    If Not aInvoiceObj.BillingReference(billingRefLoop).InvoiceDocumentReference Is Nothing Then
                        With orgDocRefType
                            If Not aInvoiceObj.BillingReference(billingRefLoop).InvoiceDocumentReference.ID Is Nothing Then
                                .ID = aInvoiceObj.BillingReference(billingRefLoop).InvoiceDocumentReference.ID.Value
                            End If
                            If Not aInvoiceObj.BillingReference(billingRefLoop).InvoiceDocumentReference.IssueDate Is Nothing Then
                                .IssueDate = aInvoiceObj.BillingReference(billingRefLoop).InvoiceDocumentReference.IssueDate.Value
                                .IssueDateSpecified = True
                            End If
                        End With
                    End If
                    .OriginalDocumentReferencesFieldAdd(orgDocRefType)
                    orgDocRefType = Nothing
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' The UBL OrderReference is read as a single element, not an array. Its ID is read without a
    ''' check, so an order reference lacking an ID throws; the ID goes to ExternalOrderID, whereas
    ''' the Cross Industry path writes the id member.
    ''' </summary>
    Private Shared Sub _SetVazbaObjednavkyIsdocFromUBLDocument(ByVal aInvoiceObj As Object, ByRef retInvoice60 As Invoice)

        Dim orderReference As OrderReferenceType
        If Not aInvoiceObj.OrderReference Is Nothing Then
            orderReference = New OrderReferenceType
            With retInvoice60
                orderReference.ExternalOrderID = aInvoiceObj.OrderReference.ID.Value

                If Not aInvoiceObj.OrderReference.IssueDate Is Nothing Then
                    orderReference.IssueDate = aInvoiceObj.OrderReference.IssueDate.Value
                    orderReference.IssueDateSpecified = True
                End If
                .OrderReferencesFieldAdd(orderReference)
            End With
        End If
    End Sub

    ''' <summary>
    ''' Converts each UBL invoice line into one InvoiceLineType, in source order. Item,
    ''' InvoicedQuantity and the document's DocumentCurrencyCode are dereferenced without checks, so
    ''' each must be present; the CZK default of the header setter does not apply here.
    ''' </summary>
    Private Shared Sub _SetRadkyFakturyIsdocFromUBLInvoice(ByVal aInvoiceObj As Syvafen.Fenix.UBL.InvoiceType,
                                                           ByRef retInvoice60 As Invoice,
                                                           ByVal jeTuzemskyDodavatel As Boolean)

        If Not aInvoiceObj.InvoiceLine Is Nothing AndAlso aInvoiceObj.InvoiceLine.Length > 0 Then

            Dim radek As InvoiceLineType
            Dim d_sazba_dph As Decimal
            Dim d_dph_suma As Decimal

            With retInvoice60
                Dim invoiceLoop As Integer


                For invoiceLoop = 0 To aInvoiceObj.InvoiceLine.Length - 1
                    radek = New InvoiceLineType

                    ' Rate and tax are reset for every line, so a line without a tax category or
                    ' tax total never inherits the previous line's values.
                    d_sazba_dph = 0
                    d_dph_suma = 0

                    With radek
                        If .Item Is Nothing Then .Item = New ItemType
                        ' The UBL item name becomes the item description; the UBL item description
                        ' goes into the line note further down.
                        If Not aInvoiceObj.InvoiceLine(invoiceLoop).Item.Name Is Nothing Then
                            .Item.Description = aInvoiceObj.InvoiceLine(invoiceLoop).Item.Name.Value
                        End If


                        If .InvoicedQuantity Is Nothing Then .InvoicedQuantity = New QuantityType
                        .InvoicedQuantity.Value = aInvoiceObj.InvoiceLine(invoiceLoop).InvoicedQuantity.Value
                        .InvoicedQuantity.unitCode = aInvoiceObj.InvoiceLine(invoiceLoop).InvoicedQuantity.unitCode

                        ' The rate is taken only when the whole chain to the first
                        ' ClassifiedTaxCategory's Percent exists; otherwise it stays 0, so any
                        ' fallback tax computed below is 0 too.
                        If Not (aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory Is Nothing _
                            OrElse aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory.Length = 0 _
                            OrElse aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory(0) Is Nothing _
                            OrElse aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory(0).Percent Is Nothing _
                            ) Then
                            d_sazba_dph = aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory(0).Percent.Value
                        End If

                        If .ClassifiedTaxCategory Is Nothing Then .ClassifiedTaxCategory = New ClassifiedTaxCategoryType
                        ' The rate is stored on the line only for CZK documents that carry a
                        ' percent; otherwise the category object exists but its Percent is not set
                        ' here.
                        If UCase(Trim(aInvoiceObj.DocumentCurrencyCode.Value)) = "CZK" AndAlso Not (aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory Is Nothing _
                                            OrElse aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory.Length = 0 _
                                            OrElse aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory(0) Is Nothing _
                                            OrElse aInvoiceObj.InvoiceLine(invoiceLoop).Item.ClassifiedTaxCategory(0).Percent Is Nothing _
                                            ) Then .ClassifiedTaxCategory.Percent = d_sazba_dph


                        ' A line without LineExtensionAmount sets neither amount field, and the
                        ' fallback tax and tax-inclusive amount below are skipped for it.
                        If Not aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount Is Nothing Then
                            If UCase(Trim(aInvoiceObj.DocumentCurrencyCode.Value)) = "CZK" Then
                                .LineExtensionAmount = aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount.Value
                            Else
                                .LineExtensionAmountCurr = aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount.Value
                                .LineExtensionAmountCurrSpecified = True
                            End If
                        End If

                        '.TaxTotal – základ daně a DPH (bez alokace přirážek/srážek).
                        If Not (aInvoiceObj.InvoiceLine(invoiceLoop).TaxTotal Is Nothing) AndAlso Not aInvoiceObj.InvoiceLine(invoiceLoop).TaxTotal(0).TaxAmount Is Nothing Then
                            ' The line's own tax amount from its first TaxTotal takes priority
                            ' over any computed value.
                            d_dph_suma = aInvoiceObj.InvoiceLine(invoiceLoop).TaxTotal(0).TaxAmount.Value
                        Else
                            If Not aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount Is Nothing Then
                                ' Fallback tax is extension times rate over 100, rounded to two
                                ' decimals with midpoint away from zero: 1234.50 at 21 gives
                                ' 259.245, which becomes 259.25.
                                d_dph_suma = Math.Round(aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount.Value * d_sazba_dph / 100, 2, MidpointRounding.AwayFromZero)
                            End If
                        End If

                        ' The tax amount is recorded only for CZK; foreign-currency lines keep
                        ' just the tax-inclusive Curr amount.
                        If UCase(Trim(aInvoiceObj.DocumentCurrencyCode.Value)) = "CZK" Then .LineExtensionTaxAmount = d_dph_suma

                        If Not aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount Is Nothing Then
                            If UCase(Trim(aInvoiceObj.DocumentCurrencyCode.Value)) = "CZK" Then
                                ' Tax-inclusive is extension plus tax: 1234.50 plus 259.25 gives
                                ' 1493.75. For foreign currency the same sum goes into the Curr
                                ' field and its Specified flag is set.
                                .LineExtensionAmountTaxInclusive = aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount.Value + d_dph_suma
                            Else
                                .LineExtensionAmountTaxInclusiveCurr = aInvoiceObj.InvoiceLine(invoiceLoop).LineExtensionAmount.Value + d_dph_suma
                                .LineExtensionAmountTaxInclusiveCurrSpecified = True
                            End If
                        End If


                        If Not aInvoiceObj.InvoiceLine(invoiceLoop).Item.Description Is Nothing Then
                            If .Note Is Nothing Then .Note = New NoteType
                            ' The first description is trimmed and replaces any earlier note text;
                            ' the first line note is then appended untrimmed with no separator, so
                            ' "Widget" and "red" give "Widgetred".
                            .Note.Value = Trim(aInvoiceObj.InvoiceLine(invoiceLoop).Item.Description(0).Value)
                        End If
                        If Not aInvoiceObj.InvoiceLine(invoiceLoop).Note Is Nothing Then
                            If .Note Is Nothing Then .Note = New NoteType
                            .Note.Value = .Note.Value & aInvoiceObj.InvoiceLine(invoiceLoop).Note(0).Value
                        End If


                    End With

                    ' Every UBL line adds exactly one line, even one whose amounts were missing
                    ' and left unset.
                    .InvoiceLineTypeAdd(radek)
                Next


            End With
        End If

    End Sub

    ''' <summary>
    ''' Same conversion as the invoice line setter for CreditNoteLine entries, with quantity taken
    ''' from CreditedQuantity. The only other difference is that the appended line note is trimmed,
    ''' so " Widget " and " red " give "Widgetred".
    ''' </summary>
    Private Shared Sub _SetRadkyFakturyIsdocFromUBLCreditNote(ByVal aCreditNoteObj As Syvafen.Fenix.UBL.CreditNoteType,
                                                    ByRef retInvoice60 As Invoice,
                                                    ByVal jeTuzemskyDodavatel As Boolean)

        If Not aCreditNoteObj.CreditNoteLine Is Nothing AndAlso aCreditNoteObj.CreditNoteLine.Length > 0 Then

            Dim radek As InvoiceLineType
            Dim d_sazba_dph As Decimal
            Dim d_dph_suma As Decimal

            With retInvoice60
                Dim invoiceLoop As Integer


                For invoiceLoop = 0 To aCreditNoteObj.CreditNoteLine.Length - 1
                    radek = New InvoiceLineType

                    d_sazba_dph = 0
                    d_dph_suma = 0

                    With radek
                        If .Item Is Nothing Then .Item = New ItemType
                        If Not aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.Name Is Nothing Then
                            .Item.Description = aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.Name.Value
                        End If


                        If .InvoicedQuantity Is Nothing Then .InvoicedQuantity = New QuantityType
                        .InvoicedQuantity.Value = aCreditNoteObj.CreditNoteLine(invoiceLoop).CreditedQuantity.Value
                        .InvoicedQuantity.unitCode = aCreditNoteObj.CreditNoteLine(invoiceLoop).CreditedQuantity.unitCode

                        If Not (aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory Is Nothing _
                            OrElse aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory.Length = 0 _
                            OrElse aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory(0) Is Nothing _
                            OrElse aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory(0).Percent Is Nothing _
                            ) Then
                            d_sazba_dph = aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory(0).Percent.Value
                        End If

                        If .ClassifiedTaxCategory Is Nothing Then .ClassifiedTaxCategory = New ClassifiedTaxCategoryType
                        If UCase(Trim(aCreditNoteObj.DocumentCurrencyCode.Value)) = "CZK" AndAlso Not (aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory Is Nothing _
                                            OrElse aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory.Length = 0 _
                                            OrElse aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory(0) Is Nothing _
                                            OrElse aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.ClassifiedTaxCategory(0).Percent Is Nothing _
                                            ) Then .ClassifiedTaxCategory.Percent = d_sazba_dph


                        If Not aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount Is Nothing Then
                            If UCase(Trim(aCreditNoteObj.DocumentCurrencyCode.Value)) = "CZK" Then
                                .LineExtensionAmount = aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount.Value
                            Else 'JINA MENA
                                .LineExtensionAmountCurr = aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount.Value
                                .LineExtensionAmountCurrSpecified = True
                            End If

                        End If

                        '.TaxTotal – základ daně a DPH (bez alokace přirážek/srážek).
                        If Not (aCreditNoteObj.CreditNoteLine(invoiceLoop).TaxTotal Is Nothing) AndAlso Not aCreditNoteObj.CreditNoteLine(invoiceLoop).TaxTotal(0).TaxAmount Is Nothing Then
                            d_dph_suma = aCreditNoteObj.CreditNoteLine(invoiceLoop).TaxTotal(0).TaxAmount.Value
                        Else
                            If Not aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount Is Nothing Then
                                ' Same rounding rule as for invoice lines: 80.10 at 15 gives
                                ' 12.015, which rounds away from zero to 12.02.
                                d_dph_suma = Math.Round(aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount.Value * d_sazba_dph / 100, 2, MidpointRounding.AwayFromZero)
                            End If
                        End If

                        If UCase(Trim(aCreditNoteObj.DocumentCurrencyCode.Value)) = "CZK" Then .LineExtensionTaxAmount = d_dph_suma

                        If Not aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount Is Nothing Then
                            If UCase(Trim(aCreditNoteObj.DocumentCurrencyCode.Value)) = "CZK" Then
                                .LineExtensionAmountTaxInclusive = aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount.Value + d_dph_suma
                            Else
                                .LineExtensionAmountTaxInclusiveCurr = aCreditNoteObj.CreditNoteLine(invoiceLoop).LineExtensionAmount.Value + d_dph_suma
                                .LineExtensionAmountTaxInclusiveCurrSpecified = True
                            End If
                        End If


                        If Not aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.Description Is Nothing Then
                            If .Note Is Nothing Then .Note = New NoteType
                            .Note.Value = Trim(aCreditNoteObj.CreditNoteLine(invoiceLoop).Item.Description(0).Value)
                        End If
                        If Not aCreditNoteObj.CreditNoteLine(invoiceLoop).Note Is Nothing Then
                            If .Note Is Nothing Then .Note = New NoteType
                            .Note.Value = .Note.Value & Trim(aCreditNoteObj.CreditNoteLine(invoiceLoop).Note(0).Value)
                        End If

                    End With

                    .InvoiceLineTypeAdd(radek)
                Next
            End With
        End If

    End Sub

    ''' <summary>
    ''' Turns every document-level allowance or charge into an extra line with signed amounts:
    ''' charges stay positive and allowances are negated. The loop counter is an Object and the
    ''' source is late-bound, so the same code serves invoices and credit notes; ChargeIndicator and
    ''' the first tax category's Percent are read without checks.
    ''' </summary>
    Private Shared Sub _SetPrirazkySrazkyFromUBLDocument(ByVal aInvoiceObj As Object, ByRef retInvoice60 As Invoice)
        If Not aInvoiceObj.AllowanceCharge Is Nothing Then
            '******** druha sekce- polozky faktury - radky se slevami
            Dim pocetSlev As Object

            Dim radek As InvoiceLineType
            Dim d_sazba_dph As Decimal
            Dim d_slevaNaplsDPH As Decimal
            Dim d_slevaDPH As Decimal
            Dim d_slevaNaplsDPHSDPH As Decimal

            Dim bPrirazka As Boolean
            With retInvoice60
                'POLOZKY FAKTURY
                For pocetSlev = 0 To aInvoiceObj.AllowanceCharge.Length - 1
                    ' CBool turns the indicator value into True for a charge and False for an
                    ' allowance; the sign of the amount below depends only on this flag.
                    bPrirazka = CBool(aInvoiceObj.AllowanceCharge(pocetSlev).ChargeIndicator.Value)
                    radek = New InvoiceLineType
                    With radek
                        If Not aInvoiceObj.AllowanceCharge(pocetSlev).AllowanceChargeReason Is Nothing Then
                            If .Item Is Nothing Then .Item = New ItemType
                            .Item.Description = aInvoiceObj.AllowanceCharge(pocetSlev).AllowanceChargeReason(0).Value
                        End If
                        ' The first tax category's percent is read without checks, so an entry
                        ' lacking a tax category or percent throws before any of the guards below
                        ' run.
                        d_sazba_dph = CDec(aInvoiceObj.AllowanceCharge(pocetSlev).TaxCategory(0).Percent.Value)

                        If .ClassifiedTaxCategory Is Nothing Then .ClassifiedTaxCategory = New ClassifiedTaxCategoryType

                        ' Percent is stored only for CZK documents, matching the item lines; the
                        ' category object itself is created for every entry.
                        If UCase(Trim(aInvoiceObj.DocumentCurrencyCode.Value)) = "CZK" Then .ClassifiedTaxCategory.Percent = d_sazba_dph
                        '******************************
                        If Not aInvoiceObj.AllowanceCharge(pocetSlev).Amount Is Nothing Then 'nebo Nothing 
                            ' An allowance of 100.00 becomes -100.00 and a charge of 100.00 stays
                            ' 100.00 before being stored as a local or Curr amount.
                            d_slevaNaplsDPH = CDec(aInvoiceObj.AllowanceCharge(pocetSlev).Amount.Value)
                            If bPrirazka = False Then d_slevaNaplsDPH = -d_slevaNaplsDPH 'bPrirazka je FALSE u SRAZKY
                            If UCase(Trim(aInvoiceObj.DocumentCurrencyCode.Value)) = "CZK" Then
                                .LineExtensionAmount = d_slevaNaplsDPH
                            Else 'jina mena
                                .LineExtensionAmountCurr = d_slevaNaplsDPH
                                .LineExtensionAmountCurrSpecified = True
                            End If
                        End If

                        If Not ((aInvoiceObj.AllowanceCharge(pocetSlev).TaxCategory Is Nothing) AndAlso
                                (aInvoiceObj.AllowanceCharge(pocetSlev).TaxCategory(0).Percent Is Nothing)) Then
                            'vypocet dane musi byt zvlast
                            d_slevaDPH = d_slevaNaplsDPH * d_sazba_dph / 100
                            ' Tax is the signed amount times rate over 100, rounded to two
                            ' decimals away from zero: -100.00 at 21 gives -21.00, and -10.05 at
                            ' 15 gives -1.5075, rounded to -1.51.
                            d_slevaDPH = Math.Round(d_slevaDPH, 2, MidpointRounding.AwayFromZero)
                        End If

                        '***********************
                        If Not aInvoiceObj.AllowanceCharge(pocetSlev).Amount Is Nothing Then 'nebo Nothing 
                            ' Tax-inclusive row amount: -100.00 plus -21.00 gives -121.00; no
                            ' separate tax amount is stored on these rows in the UBL path.
                            d_slevaNaplsDPHSDPH = d_slevaNaplsDPH + d_slevaDPH
                            If UCase(Trim(aInvoiceObj.DocumentCurrencyCode.Value)) = "CZK" Then
                                .LineExtensionAmountTaxInclusive = d_slevaNaplsDPHSDPH
                            Else
                                .LineExtensionAmountTaxInclusiveCurr = d_slevaNaplsDPHSDPH
                                .LineExtensionAmountTaxInclusiveCurrSpecified = True
                            End If
                        End If
                    End With
                    ' Rows whose four amount fields are all zero are dropped, so an allowance of 0
                    ' or one without an Amount adds nothing. These rows get no ID in the UBL path.
                    If radek.LineExtensionAmount <> 0 OrElse radek.LineExtensionAmountCurr <> 0 OrElse radek.LineExtensionAmountTaxInclusive <> 0 OrElse radek.LineExtensionAmountTaxInclusiveCurr <> 0 Then
                        .InvoiceLineTypeAdd(radek)
                    End If
                Next

            End With
        End If
    End Sub

    ''' <summary>
    ''' Creates one payment entry per UBL PaymentMeans, each with a list of tagged detail items. The
    ''' PaymentMeans container is created whenever the source array exists, even when it is empty.
    ''' </summary>
    Private Shared Sub _SetPlatebniPodminkyIsdocFromUBLDocument(ByVal aInvoiceObj As Object, ByRef retInvoice60 As Invoice)
        If Not aInvoiceObj.PaymentMeans Is Nothing Then
            Dim detailPayment As PaymentType
            Dim invoicePayment As Object

            With retInvoice60
                '************************
                If .PaymentMeans Is Nothing Then .PaymentMeans = New PaymentMeansType
                If aInvoiceObj.PaymentMeans.Length > 0 Then
                    For invoicePayment = 0 To aInvoiceObj.PaymentMeans.Length - 1
                        detailPayment = New PaymentType
                        ' Details is created at the start of every pass, so the Nothing test at
                        ' the end always passes and each source means adds one payment, even one
                        ' without any detail items.
                        If detailPayment.Details Is Nothing Then detailPayment.Details = New DetailsType
                        If Not aInvoiceObj.PaymentMeans(invoicePayment).PaymentID Is Nothing Then
                            Dim strPaymentId As String = aInvoiceObj.PaymentMeans(invoicePayment).PaymentID(0).Value
                            ' A payment ID becomes the variable symbol only when IsNumeric accepts
                            ' it and it has at most 10 characters: "1234567890" is kept, while
                            ' "12345678901" and "INV-7" are dropped and not stored anywhere else.
                            If IsNumeric(strPaymentId) And strPaymentId.Length < 11 Then
                                ' Each detail is added as a pair, element name first and value
                                ' second, so the two lists stay aligned by position; adding one
                                ' without the other would shift every later pairing in this
                                ' payment.
                                detailPayment.Details.ItemsElementNameFieldAdd(ItemsChoiceType1.VariableSymbol)
                                detailPayment.Details.ItemsFieldAdd(aInvoiceObj.PaymentMeans(invoicePayment).PaymentID(0).Value)
                            End If
                        End If

                        If Not aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount Is Nothing Then
                            If Not aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.FinancialInstitutionBranch Is Nothing Then
                                If Not aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.FinancialInstitutionBranch.FinancialInstitution Is Nothing Then
                                    If Not aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.FinancialInstitutionBranch.FinancialInstitution.Name Is Nothing Then
                                        detailPayment.Details.ItemsElementNameFieldAdd(ItemsChoiceType1.Name)
                                        detailPayment.Details.ItemsFieldAdd(aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.FinancialInstitutionBranch.FinancialInstitution.Name.Value)
                                    End If
                                End If
                            End If

                            ' The account ID is tagged as IBAN whatever its format, and the branch
                            ' ID as BIC; the bank name comes from the branch's financial
                            ' institution.
                            If Not aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.ID Is Nothing Then
                                detailPayment.Details.ItemsElementNameFieldAdd(ItemsChoiceType1.IBAN)
                                detailPayment.Details.ItemsFieldAdd(aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.ID.Value)
                            End If
                            If Not aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.FinancialInstitutionBranch Is Nothing Then
                                If Not aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.FinancialInstitutionBranch.ID Is Nothing Then
                                    detailPayment.Details.ItemsElementNameFieldAdd(ItemsChoiceType1.BIC)
                                    detailPayment.Details.ItemsFieldAdd(aInvoiceObj.PaymentMeans(invoicePayment).PayeeFinancialAccount.FinancialInstitutionBranch.ID.Value)
                                End If
                            End If
                        End If

                        '********************
                        If Not aInvoiceObj.PaymentMeans(invoicePayment).PaymentDueDate Is Nothing Then
                            ' A due date equal to Date.MinValue is treated as absent. The due date
                            ' on the payment means takes priority; the document-level DueDate is
                            ' used only when the means has none and the object is a UBL
                            ' InvoiceType, so for credit notes the late-bound DueDate is never
                            ' touched.
                            If aInvoiceObj.PaymentMeans(invoicePayment).PaymentDueDate.Value > Date.MinValue Then
                                detailPayment.Details.ItemsElementNameFieldAdd(ItemsChoiceType1.PaymentDueDate)
                                detailPayment.Details.ItemsFieldAdd(aInvoiceObj.PaymentMeans(invoicePayment).PaymentDueDate.Value)
                            End If
                        ElseIf TypeOf (aInvoiceObj) Is Syvafen.Fenix.UBL.InvoiceType AndAlso Not aInvoiceObj.DueDate Is Nothing Then  'u creditNote neprichazi DueDate
                            If aInvoiceObj.DueDate.Value > Date.MinValue Then
                                detailPayment.Details.ItemsElementNameFieldAdd(ItemsChoiceType1.PaymentDueDate)
                                detailPayment.Details.ItemsFieldAdd(aInvoiceObj.DueDate.Value)
                            End If
                        End If

                        If Not detailPayment.Details Is Nothing Then retInvoice60.PaymentMeans.PaymentFieldAdd(detailPayment)
                    Next
                End If
            End With

        End If
    End Sub


    ''' <summary>
    ''' Fills the supplier party from a UBL invoice or credit note, creating each intermediate
    ''' object only when it is missing, so data already on the target is kept. The source
    ''' AccountingSupplierParty.Party, its PostalAddress and PartyLegalEntity(0) are read without
    ''' checks, so they must be present.
    ''' </summary>
    Private Shared Sub _SetDodavatelIsdocFromUBLDocument(ByVal aInvoiceObj As Object, ByRef retInvoice60 As Invoice)
        With retInvoice60
            '********   DODAVATEL ******************************
            If .AccountingSupplierParty Is Nothing Then .AccountingSupplierParty = New AccountingSupplierPartyType
            If .AccountingSupplierParty.Party Is Nothing Then .AccountingSupplierParty.Party = New PartyType
            If .AccountingSupplierParty.Party.PartyIdentification Is Nothing Then .AccountingSupplierParty.Party.PartyIdentification = New PartyIdentificationType


            If Not aInvoiceObj.AccountingSupplierParty.Party.PartyIdentification Is Nothing Then
                ' Only the first party identification's ID is taken; further identifications are
                ' ignored.
                .AccountingSupplierParty.Party.PartyIdentification.ID = aInvoiceObj.AccountingSupplierParty.Party.PartyIdentification(0).ID.Value
            End If
        End With

        With retInvoice60
            Dim dodavatelPartyTax As PartyTaxSchemeType()
            Dim idx As Object
            If Not aInvoiceObj.AccountingSupplierParty.Party.PartyTaxScheme Is Nothing Then
                If .AccountingSupplierParty.Party.PartyTaxScheme Is Nothing Then
                    ' ReDim with upper bound 1 creates a two-element array with indices 0 and 1;
                    ' only index 0 is filled, with the CompanyID of the first tax scheme whose ID
                    ' equals "VAT". If no scheme matches, element 0 stays Nothing, which
                    ' _JeDodavatelIsdocTuzemsky treats as a reason to use the country code.
                    ReDim dodavatelPartyTax(1) : .AccountingSupplierParty.Party.PartyTaxScheme = dodavatelPartyTax
                End If
                If aInvoiceObj.AccountingSupplierParty.Party.PartyTaxScheme.Length > 0 Then
                    For idx = 0 To aInvoiceObj.AccountingSupplierParty.Party.PartyTaxScheme.Length - 1
                        If aInvoiceObj.AccountingSupplierParty.Party.PartyTaxScheme(idx).TaxScheme.ID.Value = "VAT" Then
                            If .AccountingSupplierParty.Party.PartyTaxScheme(0) Is Nothing Then .AccountingSupplierParty.Party.PartyTaxScheme(0) = New PartyTaxSchemeType
                            .AccountingSupplierParty.Party.PartyTaxScheme(0).CompanyID = aInvoiceObj.AccountingSupplierParty.Party.PartyTaxScheme(idx).CompanyID.Value
                            Exit For
                        End If
                    Next
                End If
            End If
        End With

        'Jmeno Dodavatele

        If Not aInvoiceObj.AccountingSupplierParty.Party.PartyLegalEntity(0).RegistrationName Is Nothing Then
            If retInvoice60.AccountingSupplierParty Is Nothing Then retInvoice60.AccountingSupplierParty = New AccountingSupplierPartyType
            If retInvoice60.AccountingSupplierParty.Party Is Nothing Then retInvoice60.AccountingSupplierParty.Party = New PartyType
            If retInvoice60.AccountingSupplierParty.Party.PartyName Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PartyName = New PartyNameType
            retInvoice60.AccountingSupplierParty.Party.PartyName.Name = aInvoiceObj.AccountingSupplierParty.Party.PartyLegalEntity(0).RegistrationName.Value
        End If

        'Ulice Dodavatele
        If retInvoice60.AccountingSupplierParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
        If Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.StreetName Is Nothing Then
            retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.StreetName.Value
        End If
        ' The street falls back in order: StreetName, then AdditionalStreetName, then the first
        ' AddressLine. Trim of Nothing returns an empty string in Visual Basic, so a missing value
        ' counts as blank and the next source is tried.
        If Trim(retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName) = "" Then
            If Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.AdditionalStreetName Is Nothing Then
                retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.AdditionalStreetName.Value
            End If
            If Trim(retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName) = "" _
                AndAlso Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.AddressLine Is Nothing _
                AndAlso aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.AddressLine.Length > 0 Then
                retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.AddressLine(0).Line.Value
            End If
        End If

        If Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.BuildingNumber Is Nothing Then
            retInvoice60.AccountingSupplierParty.Party.PostalAddress.BuildingNumber = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.BuildingNumber.Value
        End If

        If Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.CityName Is Nothing Then
            retInvoice60.AccountingSupplierParty.Party.PostalAddress.CityName = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.CityName.Value
        End If

        If Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.PostalZone Is Nothing Then
            retInvoice60.AccountingSupplierParty.Party.PostalAddress.PostalZone = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.PostalZone.Value
        End If
        If Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.Country Is Nothing Then
            If retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country = New CountryType
            ' Once Country exists, its IdentificationCode is read without a check; a missing
            ' country name is stored as an empty string instead of Nothing.
            retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country.IdentificationCode = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.Country.IdentificationCode.Value
            If Not aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.Country.Name Is Nothing Then
                retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country.Name = aInvoiceObj.AccountingSupplierParty.Party.PostalAddress.Country.Name.Value
            Else
                retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country.Name = ""
            End If

        End If

        '2016-06-30 2 MIS 419971 zatím budeme vkládat zjištěnou zemi bez ohledu na to jestli se jedná o CG nebo CRF_71, na řádek se kódy dostanou až klient v rámci IMP, přes konverzní tabulku


        If Not aInvoiceObj.AccountingSupplierParty.Party.Contact Is Nothing Then
            ' Contact is created only when the source has one, so without a source contact the
            ' supplier has no Contact object at all.
            If retInvoice60.AccountingSupplierParty.Party.Contact Is Nothing Then retInvoice60.AccountingSupplierParty.Party.Contact = New ContactType

            If Not aInvoiceObj.AccountingSupplierParty.Party.Contact.Name Is Nothing Then
                retInvoice60.AccountingSupplierParty.Party.Contact.Name = aInvoiceObj.AccountingSupplierParty.Party.Contact.Name.Value
            End If

            If Not aInvoiceObj.AccountingSupplierParty.Party.Contact.Telephone Is Nothing Then
                retInvoice60.AccountingSupplierParty.Party.Contact.Telephone = aInvoiceObj.AccountingSupplierParty.Party.Contact.Telephone.Value
            End If
            If Not aInvoiceObj.AccountingSupplierParty.Party.Contact.ElectronicMail Is Nothing Then
                retInvoice60.AccountingSupplierParty.Party.Contact.ElectronicMail = aInvoiceObj.AccountingSupplierParty.Party.Contact.ElectronicMail.Value
            End If

        End If

    End Sub

    ''' <summary>
    ''' Sets currency codes, the foreign-currency flag and the document totals from the Cross
    ''' Industry header monetary summation. When the transaction, the header settlement or the
    ''' summation is missing, only the two exchange rates are set and aCiziMena keeps the caller's
    ''' value, which is False from the fill routine.
    ''' </summary>
    Private Shared Sub _SetCastkyHlavickaIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType,
                                                                  ByRef aCiziMena As Boolean,
                                                                  ByRef retInvoice60 As Invoice)
        Try
            ' Both exchange rates are zeroed; no rate is read from the document anywhere in this
            ' path.
            retInvoice60.CurrRate = 0
            retInvoice60.RefCurrRate = 0
            'Default 
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
                Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing Then
                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation Is Nothing Then
                    Dim invoiceAmount As Syvafen.Fenix.IndustryInvoice16BUnCefact.AmountType = CType(New Syvafen.Fenix.IndustryInvoice16BUnCefact.AmountType, Syvafen.Fenix.IndustryInvoice16BUnCefact.AmountType)
                    Dim currencyCode As Syvafen.Fenix.IndustryInvoice16BUnCefact.CurrencyCodeType
                    Dim TotalAmount As Double = 0
                    Dim RoundingAmount As Double = 0
                    Dim amount As Double = 0

                    currencyCode = CType(New Syvafen.Fenix.IndustryInvoice16BUnCefact.CurrencyCodeType, Syvafen.Fenix.IndustryInvoice16BUnCefact.CurrencyCodeType)
                    ' CZK is the default when the document gives no invoice currency code.
                    currencyCode.Value = "CZK"
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceCurrencyCode Is Nothing Then
                        currencyCode = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceCurrencyCode
                    End If
                    ' Unlike the UBL path, LocalCurrencyCode stays "CZK" for foreign documents and
                    ' the foreign code is stored beside it, so the Cross Industry setters decide
                    ' by aCiziMena, not by an empty code. The code is not trimmed or upper-cased
                    ' before the test.
                    If currencyCode Is Nothing Or currencyCode.Value = "CZK" Then
                        retInvoice60.LocalCurrencyCode = "CZK"
                        aCiziMena = False
                    Else
                        aCiziMena = True
                        retInvoice60.LocalCurrencyCode = "CZK"
                        retInvoice60.ForeignCurrencyCode = currencyCode.Value
                    End If

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.GrandTotalAmount Is Nothing Then
                        ' Only the first element of each amount array is used; an absent array
                        ' leaves that amount at 0.
                        TotalAmount = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.GrandTotalAmount(0).Value
                    End If
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.RoundingAmount Is Nothing Then
                        RoundingAmount = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.RoundingAmount(0).Value
                    End If

                    ' LegalMonetaryTotal is replaced outright, discarding anything it held before.
                    retInvoice60.LegalMonetaryTotal = CType(New LegalMonetaryTotalType, LegalMonetaryTotalType)
                    ' Local example: GrandTotalAmount 1210.00 and RoundingAmount 0.40 go to
                    ' TaxInclusiveAmount and PayableRoundingAmount, with both Curr fields 0. For a
                    ' foreign currency the same values go to the Curr fields with their Specified
                    ' flags set and the local fields zeroed.
                    If aCiziMena = False Then
                        retInvoice60.LegalMonetaryTotal.TaxInclusiveAmount = TotalAmount
                        retInvoice60.LegalMonetaryTotal.PayableRoundingAmount = RoundingAmount
                        retInvoice60.LegalMonetaryTotal.PayableRoundingAmountSpecified = True
                        retInvoice60.LegalMonetaryTotal.TaxInclusiveAmountCurr = 0
                        retInvoice60.LegalMonetaryTotal.PayableRoundingAmountCurr = 0
                        retInvoice60.LegalMonetaryTotal.TaxInclusiveAmountCurrSpecified = aCiziMena
                    Else
                        retInvoice60.LegalMonetaryTotal.TaxInclusiveAmountCurr = TotalAmount
                        retInvoice60.LegalMonetaryTotal.TaxInclusiveAmountCurrSpecified = aCiziMena
                        retInvoice60.LegalMonetaryTotal.PayableRoundingAmountCurr = RoundingAmount
                        retInvoice60.LegalMonetaryTotal.PayableRoundingAmountCurrSpecified = True
                        retInvoice60.LegalMonetaryTotal.TaxInclusiveAmount = 0
                        retInvoice60.LegalMonetaryTotal.PayableRoundingAmount = 0
                    End If

                    Dim bankovniPolozka As TaxSubTotalType = CType(New TaxSubTotalType, TaxSubTotalType)
                    TotalAmount = 0
                    Dim osvobPolozka As TaxSubTotalType = CType(New TaxSubTotalType, TaxSubTotalType)
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.TaxBasisTotalAmount Is Nothing Then
                        TotalAmount = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.TaxBasisTotalAmount(0).Value
                    End If

                    ' IIf evaluates both branches and returns Object, converted back under Option
                    ' Strict Off. With TaxBasisTotalAmount 1000.00 in a foreign currency,
                    ' TaxExclusiveAmountCurr becomes 1000.00 and TaxExclusiveAmount 0.
                    retInvoice60.LegalMonetaryTotal.TaxExclusiveAmount = IIf(aCiziMena, 0, TotalAmount)
                    retInvoice60.LegalMonetaryTotal.TaxExclusiveAmountCurr = IIf(aCiziMena, TotalAmount, 0)
                    retInvoice60.LegalMonetaryTotal.TaxExclusiveAmountCurrSpecified = aCiziMena

                    Dim nepovinnaPolozka As TaxSubTotalType = CType(New TaxSubTotalType, TaxSubTotalType)
                    amount = 0
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.DuePayableAmount Is Nothing Then
                        amount = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementHeaderMonetarySummation.DuePayableAmount(0).Value
                    End If
                    ' DuePayableAmount becomes the payable amount, split between local and Curr
                    ' fields by the same flag.
                    retInvoice60.LegalMonetaryTotal.PayableAmount = IIf(aCiziMena, 0, amount)
                    retInvoice60.LegalMonetaryTotal.PayableAmountCurr = IIf(aCiziMena, amount, 0)
                    retInvoice60.LegalMonetaryTotal.PayableAmountCurrSpecified = aCiziMena
                    ' Already-claimed, difference and paid-deposit amounts are always zero; only
                    ' their Curr Specified flags follow aCiziMena, so foreign documents mark these
                    ' zero Curr values as present.
                    retInvoice60.LegalMonetaryTotal.AlreadyClaimedTaxExclusiveAmountCurr = 0
                    retInvoice60.LegalMonetaryTotal.AlreadyClaimedTaxExclusiveAmountCurrSpecified = aCiziMena
                    retInvoice60.LegalMonetaryTotal.AlreadyClaimedTaxInclusiveAmount = 0
                    retInvoice60.LegalMonetaryTotal.AlreadyClaimedTaxInclusiveAmountCurr = 0
                    retInvoice60.LegalMonetaryTotal.AlreadyClaimedTaxInclusiveAmountCurrSpecified = aCiziMena

                    retInvoice60.LegalMonetaryTotal.DifferenceTaxExclusiveAmount = 0
                    retInvoice60.LegalMonetaryTotal.DifferenceTaxExclusiveAmountCurr = 0
                    retInvoice60.LegalMonetaryTotal.DifferenceTaxExclusiveAmountCurrSpecified = aCiziMena
                    retInvoice60.LegalMonetaryTotal.DifferenceTaxInclusiveAmount = 0
                    retInvoice60.LegalMonetaryTotal.DifferenceTaxInclusiveAmountCurr = 0
                    retInvoice60.LegalMonetaryTotal.DifferenceTaxInclusiveAmountCurrSpecified = aCiziMena
                    retInvoice60.LegalMonetaryTotal.PaidDepositsAmount = 0
                    retInvoice60.LegalMonetaryTotal.PaidDepositsAmountCurr = 0
                    retInvoice60.LegalMonetaryTotal.PaidDepositsAmountCurrSpecified = aCiziMena
                End If
            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetCastkyHlavickaIsDocFromIndustryInvoice " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one line per header allowance or charge that carries a ChargeIndicator; entries without
    ''' the indicator are skipped entirely. Amount signs, rates and the zero-row filter follow the
    ''' same rules as the UBL allowance setter, but here the tax amount is also stored and each row
    ''' gets an ID.
    ''' </summary>
    Private Shared Sub _SetPrirazkySrazkyIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType,
                                                                 ByVal aCiziMena As Boolean,
                                                                 ByRef retInvoice60 As Invoice)
        Dim radek As InvoiceLineType = Nothing
        Dim d_sazba_dph As Decimal = 0D
        Dim d_slevaNaplsDPH As Decimal = 0D
        Dim d_slevaDPH As Decimal = 0D
        Dim d_slevaNaplsDPHSDPH As Decimal = 0D
        Dim bPrirazka As Boolean = False
        Try
            'POLOZKY FAKTURY
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge Is Nothing Then
                For i As Integer = 0 To aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge.Length - 1
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).ChargeIndicator Is Nothing Then
                        ' The indicator's Item is cast to Boolean: True means a charge and keeps
                        ' the amount positive, False an allowance.
                        bPrirazka = CBool(CType(aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).ChargeIndicator.Item, Boolean))

                        radek = CType(New InvoiceLineType, InvoiceLineType)

                        With radek
                            ' The ID is the zero-based position plus P for a charge or S for an
                            ' allowance, so the third entry, if a charge, gets "2P". The suffix
                            ' keeps these IDs apart from the plain numeric IDs of the item lines.
                            .ID = i.ToString + IIf(bPrirazka = True, "P", "S")
                            If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).Reason Is Nothing Then
                                If .Item Is Nothing Then .Item = New ItemType
                                .Item.Description = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).Reason.Value

                            End If

                            If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).CategoryTradeTax Is Nothing AndAlso Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).CategoryTradeTax(0).RateApplicablePercent Is Nothing Then
                                ' The allowance's own tax category gives the rate for this line's tax.
                                d_sazba_dph = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).CategoryTradeTax(0).RateApplicablePercent.Value


                                If .ClassifiedTaxCategory Is Nothing Then .ClassifiedTaxCategory = New ClassifiedTaxCategoryType
                                ' Percent is stored only for local-currency documents; for foreign
                                ' ones the category exists without it. An entry without a tax rate
                                ' gets no ClassifiedTaxCategory at all.
                                If Not aCiziMena Then .ClassifiedTaxCategory.Percent = d_sazba_dph
                            End If


                            If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).ActualAmount Is Nothing Then
                                d_slevaNaplsDPH = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).ActualAmount(0).Value
                                If Not bPrirazka Then d_slevaNaplsDPH = -d_slevaNaplsDPH 'bPrirazka je FALSE u SRAZKY
                                ' Unlike the UBL path, the Curr Specified flag is set explicitly
                                ' to False for local amounts.
                                If Not aCiziMena Then
                                    .LineExtensionAmount = d_slevaNaplsDPH
                                    .LineExtensionAmountCurrSpecified = False
                                Else 'jina mena
                                    .LineExtensionAmountCurr = d_slevaNaplsDPH
                                    .LineExtensionAmountCurrSpecified = True
                                End If
                            End If
                            'jeden z obou minus u srazky
                            d_slevaDPH = 0D
                            If _
                            Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).CategoryTradeTax Is Nothing AndAlso Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).CategoryTradeTax(0).RateApplicablePercent Is Nothing And _
                               d_sazba_dph <> 0 And d_slevaNaplsDPH <> 0 _
                            Then
                                ' Tax is computed only when the tax category gives a rate and both the rate
                                ' and the amount are non-zero. For example, an allowance of 50.00
                                ' at 21 gives -50.00 and tax -10.50.
                                d_slevaDPH = d_slevaNaplsDPH * d_sazba_dph / 100
                                d_slevaDPH = Math.Round(d_slevaDPH, 2, MidpointRounding.AwayFromZero)
                            End If

                            If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeAllowanceCharge(i).ActualAmount Is Nothing Then
                                ' Continuing the example in the comment above, the tax-inclusive
                                ' amount is -60.50; with a zero rate or zero amount the tax stays
                                ' 0 and the tax-inclusive amount equals the signed amount.
                                d_slevaNaplsDPHSDPH = d_slevaNaplsDPH + d_slevaDPH
                                If Not aCiziMena Then
                                    .LineExtensionAmountTaxInclusive = d_slevaNaplsDPHSDPH
                                    .LineExtensionAmountTaxInclusiveCurrSpecified = False
                                    ' The tax amount is stored only for local currency, as with
                                    ' the item lines.
                                    .LineExtensionTaxAmount = d_slevaDPH
                                Else 'jina mena
                                    .LineExtensionAmountTaxInclusiveCurr = d_slevaNaplsDPHSDPH
                                    .LineExtensionAmountTaxInclusiveCurrSpecified = True
                                End If
                            End If
                        End With
                        ' A missing or zero ActualAmount leaves all four amount fields at zero, so
                        ' the row is not added.
                        If radek.LineExtensionAmount <> 0 OrElse radek.LineExtensionAmountCurr <> 0 OrElse radek.LineExtensionAmountTaxInclusive <> 0 OrElse radek.LineExtensionAmountTaxInclusiveCurr <> 0 Then
                            retInvoice60.InvoiceLineTypeAdd(radek)
                        End If
                    End If
                Next
            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetPrirazkySrazkyIsDocFromIndustryInvoice " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Adds one line per trade line item, in order, with the ID set to its zero-based index. An
    ''' item without SpecifiedLineTradeSettlement still adds a line carrying only that ID. Amounts
    ''' here use Double, whereas the UBL path uses Decimal.
    ''' </summary>
    Private Shared Sub _SetRadkyFakturyIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType,
                                                                ByVal aCiziMena As Boolean,
                                                                ByRef retInvoice60 As Invoice)
        Try
            'tady muze byt jedna i vice polozek
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso Not aInvoiceObj.SupplyChainTradeTransaction.IncludedSupplyChainTradeLineItem Is Nothing Then

                Dim i As Integer

                For i = 0 To (aInvoiceObj.SupplyChainTradeTransaction.IncludedSupplyChainTradeLineItem.Length - 1)
                    With aInvoiceObj.SupplyChainTradeTransaction.IncludedSupplyChainTradeLineItem(i)

                        Dim radek As InvoiceLineType = CType(New InvoiceLineType, InvoiceLineType)
                        radek.ID = i.ToString

                        If Not .SpecifiedLineTradeSettlement Is Nothing Then
                            Dim d_sazba_dph As Double = 0
                            Dim d_dph_suma As Double = 0
                            ' Only the first applicable trade tax of a line gives its rate.
                            If Not .SpecifiedLineTradeSettlement.ApplicableTradeTax Is Nothing AndAlso Not .SpecifiedLineTradeSettlement.ApplicableTradeTax(0).RateApplicablePercent Is Nothing Then
                                If Not aCiziMena Then
                                    radek.ClassifiedTaxCategory = New ClassifiedTaxCategoryType
                                    radek.ClassifiedTaxCategory.Percent = CDbl(.SpecifiedLineTradeSettlement.ApplicableTradeTax(0).RateApplicablePercent.Value)
                                    ' For local documents the category records the percent,
                                    ' calculation method Item0 and VATApplicable True only for a
                                    ' positive rate, so a 0 percent rate marks the line as without
                                    ' VAT.
                                    radek.ClassifiedTaxCategory.VATCalculationMethod = VATCalculationMethodType.Item0
                                    radek.ClassifiedTaxCategory.VATApplicable = IIf(radek.ClassifiedTaxCategory.Percent > 0, True, False)
                                End If
                                d_sazba_dph = CDbl(.SpecifiedLineTradeSettlement.ApplicableTradeTax(0).RateApplicablePercent.Value)
                            End If

                            If Not .SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation Is Nothing AndAlso Not .SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount Is Nothing Then
                                If Not aCiziMena Then
                                    radek.LineExtensionAmount = .SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount(0).Value
                                    radek.LineExtensionAmountCurrSpecified = False
                                Else
                                    radek.LineExtensionAmountCurr = .SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount(0).Value
                                    radek.LineExtensionAmountCurrSpecified = True
                                End If
                            End If

                            'LineTaxAmount
                            If Not .SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation Is Nothing _
                                AndAlso Not .SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount Is Nothing Then
                                If Not aCiziMena Then
                                    ' Tax is computed only for a non-zero rate and rounded to two
                                    ' decimals away from zero: 200.00 at 21 gives 42.00 and a
                                    ' tax-inclusive 242.00, and 10.05 at 15 gives 1.5075, rounded
                                    ' to 1.51.
                                    If d_sazba_dph <> 0 Then
                                        d_dph_suma = CDbl(.SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount(0).Value) * d_sazba_dph / 100
                                        d_dph_suma = Math.Round(d_dph_suma, 2, MidpointRounding.AwayFromZero)
                                        ' LineExtensionTaxAmount is set only for local documents;
                                        ' foreign lines compute the tax just to build the Curr
                                        ' tax-inclusive amount.
                                        radek.LineExtensionTaxAmount = d_dph_suma
                                    End If
                                    ' For local lines the tax-inclusive amount is written even
                                    ' when the rate is 0, and then equals the line total.
                                    radek.LineExtensionAmountTaxInclusive = CDbl(.SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount(0).Value) + d_dph_suma
                                Else
                                    If d_sazba_dph <> 0 Then
                                        d_dph_suma = CDbl(.SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount(0).Value) * d_sazba_dph / 100
                                        d_dph_suma = Math.Round(d_dph_suma, 2, MidpointRounding.AwayFromZero)
                                    End If
                                    radek.LineExtensionAmountTaxInclusiveCurr = CDbl(.SpecifiedLineTradeSettlement.SpecifiedTradeSettlementLineMonetarySummation.LineTotalAmount(0).Value) + d_dph_suma
                                    radek.LineExtensionAmountTaxInclusiveCurrSpecified = True
                                End If
                            End If
                            ' Every line with settlement data gets a category object, including
                            ' foreign ones where no percent was stored.
                            If radek.ClassifiedTaxCategory Is Nothing Then radek.ClassifiedTaxCategory = New ClassifiedTaxCategoryType 'Pozor Neni v ISDOCU

                            If Not .SpecifiedLineTradeDelivery Is Nothing AndAlso Not .SpecifiedLineTradeDelivery.BilledQuantity Is Nothing Then
                                If radek.InvoicedQuantity Is Nothing Then radek.InvoicedQuantity = New QuantityType
                                ' Quantity and unit code are copied only when BilledQuantity
                                ' exists; otherwise InvoicedQuantity stays Nothing, unlike the UBL
                                ' path, where the quantity is required.
                                radek.InvoicedQuantity.Value = CDbl(.SpecifiedLineTradeDelivery.BilledQuantity.Value)
                                radek.InvoicedQuantity.unitCode = CType(.SpecifiedLineTradeDelivery.BilledQuantity.unitCode, String)
                            End If

                            ' SpecifiedTradeProduct is dereferenced without a check, so it must be
                            ' present for every item with settlement data; only its first name
                            ' becomes the description.
                            If Not .SpecifiedTradeProduct.Name Is Nothing Then
                                radek.Item = CType(New ItemType, ItemType)
                                radek.Item.Description = CType(.SpecifiedTradeProduct.Name(0).Value, String)
                            End If

                        End If
                        ' Added outside the settlement block, so every trade line item produces
                        ' exactly one line.
                        retInvoice60.InvoiceLineTypeAdd(radek)

                    End With
                Next

            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetRadkyFakturyIsDocFromIndustryInvoice " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one tax subtotal per header ApplicableTradeTax and sums their tax into TaxTotal. Each
    ''' entry must carry BasisAmount and CalculatedAmount, whose first elements are read without
    ''' checks. retIsVat is only ever raised to True here, never reset.
    ''' </summary>
    Private Shared Sub _SetVysouctovaniDaneIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType,
                                                                    ByVal aCiziMena As Boolean,
                                                                    ByRef retInvoice60 As Invoice,
                                                                    ByRef retIsVat As Boolean)
        Try
            Dim taxTotalObj As TradeTaxType

            Dim bankovniPolozka As New TaxSubTotalType

            With retInvoice60
                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing AndAlso
                   Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.ApplicableTradeTax Is Nothing Then
                    Dim taxLoop As Integer
                    For taxLoop = 0 To aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.ApplicableTradeTax.Length - 1
                        taxTotalObj = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.ApplicableTradeTax(taxLoop)
                        'SUMACE DPH
                        If .TaxTotal Is Nothing Then .TaxTotal = New TaxTotalType
                        bankovniPolozka = CType(New TaxSubTotalType, TaxSubTotalType)
                        bankovniPolozka.TaxableAmountCurr = IIf(aCiziMena, taxTotalObj.BasisAmount(0).Value, 0) 'v result_01 je udaj pouze 1 ovsem u typu adescriptiont z KROSSIDU udaj v atributu je maskovany jako neplatny ten udaj z elemtu je OK a tedy tady nepouzivam property .BasisAmount
                        bankovniPolozka.TaxableAmount = IIf(aCiziMena, 0, taxTotalObj.BasisAmount(0).Value)
                        bankovniPolozka.TaxableAmountCurrSpecified = aCiziMena

                        bankovniPolozka.TaxAmountCurr = IIf(aCiziMena, taxTotalObj.CalculatedAmount(0).Value, 0) 'v result_01 je udaj pouze 1 ovsem u typu adescriptiont z KROSSIDU udaj v atributu je maskovany jako neplatny ten udaj z elemtu je OK a tedy tady nepouzivam property .CalculatedAmount
                        bankovniPolozka.TaxAmount = IIf(aCiziMena, 0, taxTotalObj.CalculatedAmount(0).Value)

                        bankovniPolozka.TaxAmountCurrSpecified = aCiziMena
                        '*************************
                        bankovniPolozka.TaxInclusiveAmountCurr = bankovniPolozka.TaxAmountCurr + bankovniPolozka.TaxableAmountCurr
                        ' Tax-inclusive is tax plus basis on both sides; since the unused side
                        ' holds zeros, the local figures are 0 for foreign documents and the Curr
                        ' figures 0 for local ones. Basis 100.00 and tax 21.00 give 121.00.
                        bankovniPolozka.TaxInclusiveAmount = bankovniPolozka.TaxAmount + bankovniPolozka.TaxableAmount
                        bankovniPolozka.TaxInclusiveAmountCurrSpecified = aCiziMena
                        '************************* musi se provest jeste tento nize popisovany ELSE
                        bankovniPolozka.TaxCategory = CType(New TaxCategoryType, TaxCategoryType)

                        If Not taxTotalObj.RateApplicablePercent Is Nothing Then
                            bankovniPolozka.TaxCategory.LocalReverseChargeFlag = False
                            bankovniPolozka.TaxCategory.VATApplicable = True
                            bankovniPolozka.TaxCategory.Percent = CDbl(taxTotalObj.RateApplicablePercent.Value)
                            ' With rates 0 and 15, the first entry leaves retIsVat False and the
                            ' second sets it True, after which it stays True for the rest of the
                            ' loop.
                            If retIsVat = False And taxTotalObj.RateApplicablePercent.Value > 0 Then
                                retIsVat = True
                            End If
                        Else
                            bankovniPolozka.TaxCategory.LocalReverseChargeFlag = False
                            ' Without a rate the subtotal is marked as not VAT-applicable and its
                            ' Percent is left unset.
                            bankovniPolozka.TaxCategory.VATApplicable = False
                        End If

                        ' TaxTotal accumulates across entries: subtotals with tax 21.00 and 7.50
                        ' give a TaxAmount of 28.50. The sum starts from whatever TaxTotal already
                        ' held, since the object is created only when it is missing.
                        .TaxTotal.TaxAmount += bankovniPolozka.TaxAmount
                        .TaxTotal.TaxAmountCurr += bankovniPolozka.TaxAmountCurr
                        .TaxTotal.TaxAmountCurrSpecified = aCiziMena

                        ' Already-claimed and difference amounts are always zero on every
                        ' subtotal; only their Curr Specified flags follow the currency flag.
                        bankovniPolozka.AlreadyClaimedTaxableAmount = 0
                        bankovniPolozka.AlreadyClaimedTaxableAmountCurr = 0
                        bankovniPolozka.AlreadyClaimedTaxableAmountCurrSpecified = aCiziMena
                        bankovniPolozka.AlreadyClaimedTaxAmount = 0
                        bankovniPolozka.AlreadyClaimedTaxAmountCurr = 0
                        bankovniPolozka.AlreadyClaimedTaxAmountCurrSpecified = aCiziMena
                        bankovniPolozka.AlreadyClaimedTaxInclusiveAmount = 0
                        bankovniPolozka.AlreadyClaimedTaxInclusiveAmountCurr = 0
                        bankovniPolozka.AlreadyClaimedTaxInclusiveAmountCurrSpecified = aCiziMena

                        bankovniPolozka.DifferenceTaxableAmount = 0
                        bankovniPolozka.DifferenceTaxableAmountCurr = 0
                        bankovniPolozka.DifferenceTaxableAmountCurrSpecified = aCiziMena
                        bankovniPolozka.DifferenceTaxAmount = 0
                        bankovniPolozka.DifferenceTaxAmountCurr = 0
                        bankovniPolozka.DifferenceTaxAmountCurrSpecified = aCiziMena
                        bankovniPolozka.DifferenceTaxInclusiveAmount = 0
                        bankovniPolozka.DifferenceTaxInclusiveAmountCurr = 0
                        bankovniPolozka.DifferenceTaxInclusiveAmountCurrSpecified = aCiziMena

                        .TaxTotal.TaxSubTotalFieldAdd(bankovniPolozka)
                    Next
                End If
            End With
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetVysouctovaniDaneIsDocFromIndustryInvoice " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Builds one payment per settlement payment means, each with a fixed set of detail items plus
    ''' due date, account and variable symbol when known. The due date and variable symbol are read
    ''' once before the loop and repeated on every payment.
    ''' </summary>
    Private Shared Sub _SetPlatebniPodminkyIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType, ByRef retInvoice60 As Invoice)
        Dim dateString As New DateTimeTypeDateTimeString
        ' DateTime.MinValue marks a missing due date; the test in the loop skips the due-date item
        ' in that case.
        Dim splatnostDate As DateTime = DateTime.MinValue
        Dim cultureSyvafen As New System.Globalization.CultureInfo("en-US")
        ' "0" marks the absence of a variable symbol; it is replaced only when the first payment
        ' reference is accepted by IsNumeric.
        Dim prefix As String = "0"
        Try
            'Symbol
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.PaymentReference Is Nothing AndAlso
               IsNumeric(aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.PaymentReference(0).Value) Then
                prefix = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.PaymentReference(0).Value
            End If
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradePaymentTerms Is Nothing Then

                ' Only the first payment terms entry is consulted for the due date; an empty array
                ' throws IndexOutOfRangeException, which the Catch wraps.
                With aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradePaymentTerms(0)

                    If Not .DueDateDateTime Is Nothing Then
                        dateString = CType(.DueDateDateTime.Item, DateTimeTypeDateTimeString)
                        splatnostDate = DateTime.ParseExact(dateString.Value, "yyyyMMdd", cultureSyvafen)

                    End If
                End With

            End If

            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing _
                AndAlso Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans Is Nothing Then

                With retInvoice60
                    'podminky sekce PaymentMeans
                    If aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans.Length > 0 Then .PaymentMeans = New PaymentMeansType

                    Dim detailPayment As PaymentType
                    Dim invoicePayment As Integer
                    For invoicePayment = 0 To aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans.Length - 1
                        With aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment)
                            detailPayment = CType(New PaymentType, PaymentType)
                            ' Every payment gets partialPaymentSpecified and PaymentMeansCode
                            ' Item42, whatever the source means code is.
                            detailPayment.partialPaymentSpecified = True
                            detailPayment.PaymentMeansCode = PaymentMeansCodeType.Item42

                            ' When a due date is known it is the first item in each Details list,
                            ' ahead of the placeholders.
                            If splatnostDate > DateTime.MinValue Then
                                With detailPayment
                                    Dim [details] As New Object
                                    If .Details Is Nothing Then .Details = New DetailsType
                                    .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.PaymentDueDate)
                                    [details] = splatnostDate
                                    .Details.ItemsFieldAdd([details])
                                End With
                            End If

                            ' ID, BankCode and Name are always added with the placeholder values
                            ' "0", "0" and a single space, so Details is never Nothing and every
                            ' means yields a payment.
                            With detailPayment
                                Dim [details] As New Object
                                If .Details Is Nothing Then .Details = New DetailsType
                                .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.ID)
                                [details] = "0"
                                .Details.ItemsFieldAdd([details])
                            End With

                            With detailPayment
                                Dim [details] As New Object
                                If .Details Is Nothing Then .Details = New DetailsType
                                .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.BankCode)
                                [details] = "0"
                                .Details.ItemsFieldAdd([details])
                            End With

                            With detailPayment
                                Dim [details] As New Object
                                If .Details Is Nothing Then .Details = New DetailsType
                                .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.Name)
                                [details] = " "
                                .Details.ItemsFieldAdd([details])
                            End With

                            If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeePartyCreditorFinancialAccount Is Nothing Then
                                ' IBANID is preferred; a ProprietaryID is used only when it is
                                ' missing and is still tagged as IBAN.
                                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeePartyCreditorFinancialAccount.IBANID Is Nothing Then
                                    With detailPayment
                                        Dim [details] As New Object
                                        If .Details Is Nothing Then .Details = New DetailsType
                                        .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.IBAN)
                                        [details] = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeePartyCreditorFinancialAccount.IBANID.Value
                                        .Details.ItemsFieldAdd([details])
                                    End With
                                ElseIf Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeePartyCreditorFinancialAccount.ProprietaryID Is Nothing Then
                                    With detailPayment
                                        Dim [details] As New Object
                                        If .Details Is Nothing Then .Details = New DetailsType
                                        .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.IBAN)
                                        [details] = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeePartyCreditorFinancialAccount.ProprietaryID.Value
                                        .Details.ItemsFieldAdd([details])
                                    End With
                                End If
                            End If
                            If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeeSpecifiedCreditorFinancialInstitution Is Nothing AndAlso
                                Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeeSpecifiedCreditorFinancialInstitution.BICID Is Nothing Then
                                With detailPayment
                                    Dim [details] As New Object
                                    If .Details Is Nothing Then .Details = New DetailsType
                                    .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.BIC)
                                    [details] = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.SpecifiedTradeSettlementPaymentMeans(invoicePayment).PayeeSpecifiedCreditorFinancialInstitution.BICID.Value
                                    .Details.ItemsFieldAdd([details])
                                End With
                            End If
                        End With
                        ' Not binds more loosely than =, so this reads "prefix is not '0' and is
                        ' shorter than 11 characters". A reference "0012345" is added, a reference
                        ' "0" or a non-numeric one is not, and a numeric reference of 11 or more
                        ' characters is dropped.
                        If Not prefix = "0" And prefix.Length < 11 Then

                            With detailPayment
                                Dim [details] As New Object
                                If .Details Is Nothing Then .Details = New DetailsType
                                .Details.ItemsElementNameFieldAdd(ItemsChoiceType1.VariableSymbol)
                                [details] = prefix
                                .Details.ItemsFieldAdd([details])
                            End With
                        End If

                        If Not detailPayment.Details Is Nothing Then retInvoice60.PaymentMeans.PaymentFieldAdd(detailPayment)
                    Next
                End With

            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetPlatebniPodminkyIsDocFromIndustryInvoice " & Err.Description)
        End Try
    End Sub

    ''' <summary>
    ''' Adds a single order reference from the buyer order document's issuer-assigned ID, without an
    ''' issue date. The ID goes to the id member, whereas the UBL path writes ExternalOrderID.
    ''' </summary>
    Private Shared Sub _SetObjednavkyPrijateIdIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType, ByRef retInvoice60 As Invoice)
        Try
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerOrderReferencedDocument Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerOrderReferencedDocument.IssuerAssignedID Is Nothing Then
                Dim orderRefObj As New OrderReferenceType
                orderRefObj.id = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerOrderReferencedDocument.IssuerAssignedID.Value
                retInvoice60.OrderReferencesFieldAdd(orderRefObj)
            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetObjednavkyPrijateIdIsDocFromIndustryInvoice " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the supplier party with a new one built from the seller trade party; if the seller
    ''' is missing, any supplier data already on the Invoice is left as it was.
    ''' </summary>
    Private Shared Sub _SetDodavatelIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType, ByRef retInvoice60 As Invoice)
        Try
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty Is Nothing Then

                retInvoice60.AccountingSupplierParty = New AccountingSupplierPartyType
                retInvoice60.AccountingSupplierParty.Party = New PartyType

                Dim nameText As Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                Dim txtID As Syvafen.Fenix.IndustryInvoice16BUnCefact.IDType

                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.SpecifiedLegalOrganization Is Nothing Then
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.SpecifiedLegalOrganization.ID Is Nothing Then
                        retInvoice60.AccountingSupplierParty.Party.PartyIdentification = New PartyIdentificationType
                        txtID = New Syvafen.Fenix.IndustryInvoice16BUnCefact.IDType
                        txtID = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.SpecifiedLegalOrganization.ID
                        retInvoice60.AccountingSupplierParty.Party.PartyIdentification.ID = txtID.Value

                    End If
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.SpecifiedLegalOrganization.TradingBusinessName Is Nothing Then
                        nameText = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        nameText = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.SpecifiedLegalOrganization.TradingBusinessName
                        retInvoice60.AccountingSupplierParty.Party.PartyName = New PartyNameType
                        retInvoice60.AccountingSupplierParty.Party.PartyName.Name = nameText.Value
                    End If

                End If
                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.Name Is Nothing Then
                    nameText = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                    nameText = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.Name
                    If retInvoice60.AccountingSupplierParty.Party.PartyName Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PartyName = New PartyNameType
                    ' Appended to any TradingBusinessName set above, separated by a space: "X" and
                    ' "Y" give "X Y".
                    If Not String.IsNullOrEmpty(retInvoice60.AccountingSupplierParty.Party.PartyName.Name) Then retInvoice60.AccountingSupplierParty.Party.PartyName.Name &= " "
                    retInvoice60.AccountingSupplierParty.Party.PartyName.Name &= nameText.Value
                End If

                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.SpecifiedTaxRegistration Is Nothing Then
                    Dim VATRequest As Syvafen.Fenix.IndustryInvoice16BUnCefact.TaxRegistrationType
                    VATRequest = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.SpecifiedTaxRegistration(0)
                    txtID = New Syvafen.Fenix.IndustryInvoice16BUnCefact.IDType
                    txtID = VATRequest.ID
                    ' The first tax registration is used only when its ID has a value and its
                    ' schemeID equals "VAT". Because the party was just created, the added tax
                    ' scheme sits at index 0, and its TaxScheme is set to an empty string.
                    If Not VATRequest.ID Is Nothing AndAlso Not VATRequest.ID.Value Is Nothing AndAlso Not VATRequest.ID.schemeID Is Nothing AndAlso VATRequest.ID.schemeID = "VAT" Then
                        retInvoice60.AccountingSupplierParty.Party.PartyTaxSchemeFieldAdd(New PartyTaxSchemeType)
                        retInvoice60.AccountingSupplierParty.Party.PartyTaxScheme(0).CompanyID = VATRequest.ID.Value
                        retInvoice60.AccountingSupplierParty.Party.PartyTaxScheme(0).TaxScheme = ""
                    End If

                End If
                ' When PostalTradeAddress is absent the supplier gets no PostalAddress at all,
                ' whereas the buyer setter creates a blank one in that case.
                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress Is Nothing Then

                    ' Both branches create a fresh PostalAddress and Country; without a CountryID
                    ' the supplier's country code becomes "0", while the buyer setter uses an
                    ' empty string.
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.CountryID Is Nothing Then
                        Dim txtcountryID As New Syvafen.Fenix.IndustryInvoice16BUnCefact.CountryIDType
                        txtcountryID = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.CountryID
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country = New CountryType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country.IdentificationCode = txtcountryID.Value
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country.Name = ""
                    Else
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country = New CountryType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country.IdentificationCode = "0"
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.Country.Name = ""
                    End If

                    '2016-06-30 2 MIS 419971 zatím budeme vkládat zjištěnou zemi bez ohledu na to jestli se jedná o CG nebo CRF_71, na řádek se kódy dostanou až klient v rámci IMP, přes konverzní tabulku

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.StreetName Is Nothing Then
                        ' The street comes from StreetName, else LineOne, else an empty string;
                        ' CityName, PostcodeCode and BuildingNumber likewise become empty strings
                        ' when missing, so every address field ends up non-Nothing.
                        nameText = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        nameText = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.StreetName
                        If retInvoice60.AccountingSupplierParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName = nameText.Value
                    ElseIf Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.LineOne Is Nothing Then
                        nameText = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        nameText = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.LineOne
                        If retInvoice60.AccountingSupplierParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName = nameText.Value
                    Else
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.StreetName = ""
                    End If

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.CityName Is Nothing Then
                        nameText = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        nameText = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.CityName
                        If retInvoice60.AccountingSupplierParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.CityName = nameText.Value
                    Else
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.CityName = ""
                    End If

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.PostcodeCode Is Nothing Then
                        Dim txtPostcodeCode As New Syvafen.Fenix.IndustryInvoice16BUnCefact.CodeType
                        txtPostcodeCode = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.PostcodeCode
                        If retInvoice60.AccountingSupplierParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.PostalZone = txtPostcodeCode.Value
                    Else
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.PostalZone = ""
                    End If

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.BuildingNumber Is Nothing Then
                        nameText = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        nameText = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.PostalTradeAddress.BuildingNumber
                        If retInvoice60.AccountingSupplierParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingSupplierParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.BuildingNumber = nameText.Value
                    Else
                        retInvoice60.AccountingSupplierParty.Party.PostalAddress.BuildingNumber = ""
                    End If

                End If

                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.DefinedTradeContact Is Nothing Then
                    Dim delegateInfo As New Syvafen.Fenix.IndustryInvoice16BUnCefact.TradeContactType
                    ' Only the first contact is used. CompleteNumber must be present whenever the
                    ' telephone block exists.
                    delegateInfo = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.SellerTradeParty.DefinedTradeContact(0)
                    retInvoice60.AccountingSupplierParty.Party.Contact = New ContactType
                    ' delegateInfo is checked because the first array element may itself be
                    ' Nothing; Contact is still created in that case, with no fields set.
                    If Not delegateInfo Is Nothing AndAlso Not delegateInfo.PersonName Is Nothing Then
                        retInvoice60.AccountingSupplierParty.Party.Contact.Name = delegateInfo.PersonName.Value
                    End If

                    If Not delegateInfo Is Nothing AndAlso Not delegateInfo.EmailURIUniversalCommunication Is Nothing Then
                        If Not delegateInfo.EmailURIUniversalCommunication.CompleteNumber Is Nothing Then
                            ' The email comes from CompleteNumber when present, otherwise from
                            ' URIID; with neither, ElectronicMail stays unset.
                            retInvoice60.AccountingSupplierParty.Party.Contact.ElectronicMail = delegateInfo.EmailURIUniversalCommunication.CompleteNumber.Value
                        ElseIf Not delegateInfo.EmailURIUniversalCommunication.URIID Is Nothing Then
                            retInvoice60.AccountingSupplierParty.Party.Contact.ElectronicMail = delegateInfo.EmailURIUniversalCommunication.URIID.Value
                        End If
                    End If
                    If Not delegateInfo Is Nothing AndAlso Not delegateInfo.TelephoneUniversalCommunication Is Nothing Then
                        retInvoice60.AccountingSupplierParty.Party.Contact.Telephone = delegateInfo.TelephoneUniversalCommunication.CompleteNumber.Value
                    End If


                End If
            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetDodavatelIsDocFromIndustryInvoice " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Adds one original-document reference when the settlement names an invoice referenced
    ''' document. Its ID and date are optional, so the reference may be empty; the date uses the
    ''' same eight-digit pattern as the header dates and throws on any other layout.
    ''' </summary>
    Private Shared Sub _SetVazebniDokladyIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType, ByRef retInvoice60 As Invoice)
        Dim cultureSyvafen As New System.Globalization.CultureInfo("en-US")
        Try
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
                Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement Is Nothing AndAlso
                Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceReferencedDocument Is Nothing Then
                Dim invReferencedObj As New OriginalDocumentReferenceType
                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceReferencedDocument.IssuerAssignedID Is Nothing Then
                    invReferencedObj.ID = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceReferencedDocument.IssuerAssignedID.Value
                End If
                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceReferencedDocument.FormattedIssueDateTime Is Nothing AndAlso
                    Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceReferencedDocument.FormattedIssueDateTime.DateTimeString Is Nothing Then
                    invReferencedObj.IssueDate = DateTime.ParseExact(aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeSettlement.InvoiceReferencedDocument.FormattedIssueDateTime.DateTimeString.Value,
                                                                     "yyyyMMdd", cultureSyvafen)
                End If
                retInvoice60.OriginalDocumentReferencesFieldAdd(invReferencedObj)
            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetVazebniDokladyIsDocFromIndustryInvoice " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Replaces the buyer party with a new one built from the buyer trade party; a missing buyer
    ''' leaves any existing customer data unchanged.
    ''' </summary>
    Private Shared Sub _SetOdberatelIsDocFromIndustryInvoice(ByVal aInvoiceObj As CrossIndustryInvoiceType, ByRef retInvoice60 As Invoice)
        Try
            If Not aInvoiceObj.SupplyChainTradeTransaction Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement Is Nothing AndAlso
               Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty Is Nothing Then

                retInvoice60.AccountingCustomerParty = New AccountingCustomerPartyType
                retInvoice60.AccountingCustomerParty.Party = New PartyType
                Dim txtOdberatel As Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType

                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.SpecifiedLegalOrganization Is Nothing Then
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.SpecifiedLegalOrganization.ID Is Nothing Then
                        retInvoice60.AccountingCustomerParty.Party.PartyIdentification = New PartyIdentificationType

                        Dim ico As New Syvafen.Fenix.IndustryInvoice16BUnCefact.IDType
                        ico = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.SpecifiedLegalOrganization.ID

                        retInvoice60.AccountingCustomerParty.Party.PartyIdentification.ID = ico.Value
                    End If
                    ' TradingBusinessName sets the buyer name here, but the Name branch below
                    ' replaces it whenever the buyer has a Name.
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.SpecifiedLegalOrganization.TradingBusinessName Is Nothing Then
                        txtOdberatel = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        txtOdberatel = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.SpecifiedLegalOrganization.TradingBusinessName
                        retInvoice60.AccountingCustomerParty.Party.PartyName = New PartyNameType
                        retInvoice60.AccountingCustomerParty.Party.PartyName.Name = txtOdberatel.Value
                    End If
                End If
                ' When the buyer Name is present it overrides what the legal organisation gave:
                ' PartyIdentification is replaced with an empty ID and PartyName with the Name
                ' alone. An organisation ID "12345678" with TradingBusinessName "A" and Name "B"
                ' ends with ID "" and name "B".
                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.Name Is Nothing Then
                    txtOdberatel = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                    txtOdberatel = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.Name
                    If retInvoice60.AccountingCustomerParty.Party.PartyName Is Nothing Then retInvoice60.AccountingCustomerParty.Party.PartyName = New PartyNameType
                    retInvoice60.AccountingCustomerParty.Party.PartyIdentification = New PartyIdentificationType
                    retInvoice60.AccountingCustomerParty.Party.PartyIdentification.ID = ""
                    retInvoice60.AccountingCustomerParty.Party.PartyName = New PartyNameType
                    retInvoice60.AccountingCustomerParty.Party.PartyName.Name = txtOdberatel.Value
                End If

                If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress Is Nothing Then

                    ' Without a CountryID the buyer's country code is an empty string, not the "0"
                    ' used for the supplier.
                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.CountryID Is Nothing Then
                        Dim txtcountryID As New Syvafen.Fenix.IndustryInvoice16BUnCefact.CountryIDType
                        txtcountryID = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.CountryID
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country = New CountryType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country.IdentificationCode = txtcountryID.Value
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country.Name = ""
                    Else

                        retInvoice60.AccountingCustomerParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country = New CountryType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country.IdentificationCode = ""
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country.Name = ""
                    End If

                    '2016-06-30 2 MIS 419971 zatím budeme vkládat zjištěnou zemi bez ohledu na to jestli se jedná o CG nebo CRF_71, na řádek se kódy dostanou až klient v rámci IMP, přes konverzní tabulku

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.StreetName Is Nothing Then
                        txtOdberatel = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        txtOdberatel = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.StreetName
                        If retInvoice60.AccountingCustomerParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingCustomerParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.StreetName = txtOdberatel.Value
                    Else
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.StreetName = ""
                    End If

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.CityName Is Nothing Then
                        txtOdberatel = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        txtOdberatel = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.CityName
                        If retInvoice60.AccountingCustomerParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingCustomerParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.CityName = txtOdberatel.Value
                    Else
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.CityName = ""
                    End If

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.PostcodeCode Is Nothing Then
                        Dim txtPostcodeCode As New Syvafen.Fenix.IndustryInvoice16BUnCefact.CodeType
                        txtPostcodeCode = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.PostcodeCode
                        If retInvoice60.AccountingCustomerParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingCustomerParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.PostalZone = txtPostcodeCode.Value
                    Else
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.PostalZone = ""
                    End If

                    If Not aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.BuildingNumber Is Nothing Then
                        txtOdberatel = New Syvafen.Fenix.IndustryInvoice16BUnCefact.TextType
                        txtOdberatel = aInvoiceObj.SupplyChainTradeTransaction.ApplicableHeaderTradeAgreement.BuyerTradeParty.PostalTradeAddress.BuildingNumber
                        If retInvoice60.AccountingCustomerParty.Party.PostalAddress Is Nothing Then retInvoice60.AccountingCustomerParty.Party.PostalAddress = New PostalAddressType
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.BuildingNumber = txtOdberatel.Value
                    Else
                        retInvoice60.AccountingCustomerParty.Party.PostalAddress.BuildingNumber = ""
                    End If
                Else
                    ' Without a postal address the buyer still gets a PostalAddress and Country
                    ' with every field set to an empty string.
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress = New PostalAddressType
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country = New CountryType
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country.IdentificationCode = ""
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress.Country.Name = ""
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress.StreetName = ""
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress.CityName = ""
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress.PostalZone = ""
                    retInvoice60.AccountingCustomerParty.Party.PostalAddress.BuildingNumber = ""
                End If

            End If
        Catch ex As Exception
            Throw New IO.FileNotFoundException("_SetOdberatelIsDocFromIndustryInvoice " & Err.Description)
        End Try

    End Sub

    ''' <summary>
    ''' Maps a document type code to a category from 0 to 3. Val reads the leading number, so "380"
    ''' gives 380, " 381 " and "381x" give 381, and text without a leading number gives 0, which
    ''' falls to the default category 0.
    ''' </summary>
    Private Shared Function _DejTypDokladuISDOC(ByVal typEFaktura As String) As Integer
        Dim result As Integer = 0
        Dim numberValue As Double
        numberValue = Val(typEFaktura)
        ' The groups are tested in order and the first match wins. 386 is listed in the first
        ' group, so it yields 0 and the last branch is reached only by 325, which yields 3.
        If numberValue = 380 OrElse
           numberValue = 82 OrElse
           numberValue = 130 OrElse
           numberValue = 202 OrElse
           numberValue = 203 OrElse
           numberValue = 204 OrElse
           numberValue = 211 OrElse
           numberValue = 295 OrElse
           numberValue = 326 OrElse
           numberValue = 385 OrElse
           numberValue = 386 OrElse
           numberValue = 387 OrElse
           numberValue = 388 OrElse
           numberValue = 389 OrElse
           numberValue = 390 OrElse
           numberValue = 393 OrElse
           numberValue = 394 OrElse
           numberValue = 395 OrElse
           numberValue = 575 OrElse
           numberValue = 623 OrElse
           numberValue = 633 OrElse
           numberValue = 751 OrElse
           numberValue = 780 OrElse
           numberValue = 935 Then
            result = 0
        ElseIf numberValue = 381 OrElse
                numberValue = 384 OrElse
                numberValue = 81 OrElse
                numberValue = 83 OrElse
                numberValue = 261 OrElse
                numberValue = 262 OrElse
                numberValue = 296 OrElse
                numberValue = 308 OrElse
                numberValue = 396 OrElse
                numberValue = 420 OrElse
                numberValue = 458 Then
            result = 1
        ElseIf numberValue = 80 OrElse
                numberValue = 84 OrElse
                numberValue = 383 OrElse
                numberValue = 456 OrElse
                numberValue = 457 OrElse
                numberValue = 527 Then
            result = 2
        ElseIf numberValue = 325 OrElse
               numberValue = 386 Then
            result = 3
        Else
            result = 0
        End If
        Return result
    End Function

    ''' <summary>
    ''' Decides whether the supplier is domestic. If the PartyTaxScheme array exists and its first
    ''' element is set, only that element's TaxScheme counts: it must start with "CZ" after
    ''' trimming, in any case, so " cz-vat" gives True and a Nothing TaxScheme gives False without
    ''' checking the country. Otherwise the supplier's country code must equal "CZ", and
    ''' PostalAddress.Country must exist, since it is read without a check.
    ''' </summary>
    Private Shared Function _JeDodavatelIsdocTuzemsky(ByVal retInvoice60 As Invoice) As Boolean
        Dim result As Boolean = False
        With retInvoice60
            If Not .AccountingSupplierParty.Party.PartyTaxScheme Is Nothing Then
                If Not .AccountingSupplierParty.Party.PartyTaxScheme(0) Is Nothing Then
                    If UCase(Left(Trim(.AccountingSupplierParty.Party.PartyTaxScheme(0).TaxScheme), 2)) = "CZ" Then
                        result = True
                    End If
                Else
                    If UCase(Trim(.AccountingSupplierParty.Party.PostalAddress.Country.IdentificationCode)) = "CZ" Then
                        result = True
                    End If
                End If
            ElseIf UCase(Trim(.AccountingSupplierParty.Party.PostalAddress.Country.IdentificationCode)) = "CZ" Then
                result = True
            End If
        End With
        Return result
    End Function

End Class
