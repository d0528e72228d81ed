' Defines XML-serializable data classes for invoice lines and the parties on them. InvoiceLineType
' is the centre: it holds an order line reference, a delivery note line reference, its amounts and
' tax data, and an ExtensionsType for arbitrary extra XML. DeliveryType wraps a PartyType, which
' in turn holds a PartyIdentificationType and other party details. Every class is a property bag
' over private fields, mapped by XmlSerializer to child elements named after the properties. Each
' class is also exposed to COM under fixed identifiers. Only ExtensionsType has logic of its own,
' a growable element array with add, get and length helpers.
Imports System.Xml.Serialization


''' <summary>
''' Reference to a delivery note line
''' </summary>
<System.Serializable(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Microsoft.VisualBasic.ComClass("2AC35E41-13E0-49d9-9FBD-28C12D1D66F4", "2FF366C1-188B-4088-854E-1F13532FFBDF", "56C6A8AC-35E8-4915-B94F-5856A671D79A")> _
Public Class DeliveryNoteLineReferenceType
    ''' <summary>
    ''' These constants repeat the three GUIDs given to the ComClass attribute above and must stay
    ''' identical to them; changing either side changes the COM identity that already registered
    ''' clients bind to.
    ''' </summary>
    Public Const ClassId As String = "2AC35E41-13E0-49d9-9FBD-28C12D1D66F4"
    Public Const InterfaceId As String = "2FF366C1-188B-4088-854E-1F13532FFBDF"
    Public Const EventsId As String = "56C6A8AC-35E8-4915-B94F-5856A671D79A"

    ''' <summary>
    ''' A string left as Nothing is omitted from the XML by XmlSerializer, so an unset ID produces
    ''' no element rather than an empty one.
    ''' </summary>
    Private idField As String

    ''' <summary>
    ''' As a value type this always holds something, DateTime.MinValue until assigned, so the
    ''' element is written even if the caller never sets it.
    ''' </summary>
    Private issueDateField As System.DateTime

    Private lineIDField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    ''' <summary>
    ''' With the xs:date data type only the calendar date is written; any time of day is dropped on
    ''' output and comes back as midnight after reading.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property IssueDate() As System.DateTime
        Get
            Return Me.issueDateField
        End Get
        Set(ByVal value As System.DateTime)
            Me.issueDateField = value
        End Set
    End Property

    Public Property LineID() As String
        Get
            Return Me.lineIDField
        End Get
        Set(ByVal value As String)
            Me.lineIDField = value
        End Set
    End Property
End Class

''' <summary>
''' Identification of a related order
''' </summary>
<System.Serializable(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Microsoft.VisualBasic.ComClass("D4539EEA-64A7-4762-832E-A12B27216492", "FE9BDC32-9691-4006-A7B8-B5C731FAEAFB", "186C870C-082E-4eca-A7AC-DC256FECFDB1")> _
Public Class OrderLineReferenceType
    Public Const ClassId As String = "D4539EEA-64A7-4762-832E-A12B27216492"
    Public Const InterfaceId As String = "FE9BDC32-9691-4006-A7B8-B5C731FAEAFB"
    Public Const EventsId As String = "186C870C-082E-4eca-A7AC-DC256FECFDB1"

    ''' <summary>
    ''' Both order identifiers are independent optional strings; nothing in the class requires
    ''' either one to be set, or prevents both from being set.
    ''' </summary>
    Private salesOrderIDField As String

    Private externalOrderIDField As String

    Private issueDateField As System.DateTime

    Private lineIDField As String

    Public Property SalesOrderID() As String
        Get
            Return Me.salesOrderIDField
        End Get
        Set(ByVal value As String)
            Me.salesOrderIDField = value
        End Set
    End Property

    Public Property ExternalOrderID() As String
        Get
            Return Me.externalOrderIDField
        End Get
        Set(ByVal value As String)
            Me.externalOrderIDField = value
        End Set
    End Property

    ''' <summary>
    ''' Same date-only mapping as the delivery note reference: an unset value is written as
    ''' DateTime.MinValue's date, not left out.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property IssueDate() As System.DateTime
        Get
            Return Me.issueDateField
        End Get
        Set(ByVal value As System.DateTime)
            Me.issueDateField = value
        End Set
    End Property

    Public Property LineID() As String
        Get
            Return Me.lineIDField
        End Get
        Set(ByVal value As String)
            Me.lineIDField = value
        End Set
    End Property
End Class

''' <summary>
''' One invoice line: reference properties are optional objects left out when Nothing, and amounts
''' are Doubles stored and written exactly as assigned, with no rounding or cross-checking between
''' them.
''' </summary>
<System.Serializable(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Microsoft.VisualBasic.ComClass("31D3AFEC-C349-4a98-83DC-EAC0C482B778", "EF7AB3F7-578E-4c05-8562-1589ED89B87F", "8D49BD28-C07C-487d-BDDC-0D0BB751FAB2")> _
Public Class InvoiceLineType
    Public Const ClassId As String = "31D3AFEC-C349-4a98-83DC-EAC0C482B778"
    Public Const InterfaceId As String = "EF7AB3F7-578E-4c05-8562-1589ED89B87F"
    Public Const EventsId As String = "8D49BD28-C07C-487d-BDDC-0D0BB751FAB2"

    Private idField As String

    ''' <summary>
    ''' The three line references are independent; a line may carry any combination of them,
    ''' including none.
    ''' </summary>
    Private orderReferenceField As OrderLineReferenceType

    Private deliveryNoteReferenceField As DeliveryNoteLineReferenceType

    Private originalDocumentReferenceField As OriginalDocumentLineReferenceType

    Private invoicedQuantityField As QuantityType

    ''' <summary>
    ''' Paired with the Specified flag below: the Double alone cannot express absence, so
    ''' XmlSerializer writes this element only when the flag is True.
    ''' </summary>
    Private lineExtensionAmountCurrField As Double

    Private lineExtensionAmountCurrFieldSpecified As Boolean

    ''' <summary>
    ''' This amount has no Specified flag, so it is always written, as 0 if it was never assigned.
    ''' </summary>
    Private lineExtensionAmountField As Double

    ''' <summary>
    ''' Optional like the currency amount; its flag decides whether it appears in the output.
    ''' </summary>
    Private lineExtensionAmountBeforeDiscountField As Double

    Private lineExtensionAmountBeforeDiscountFieldSpecified As Boolean

    Private lineExtensionAmountTaxInclusiveCurrField As Double

    Private lineExtensionAmountTaxInclusiveCurrFieldSpecified As Boolean

    ''' <summary>
    ''' Written unconditionally, like the plain line extension amount.
    ''' </summary>
    Private lineExtensionAmountTaxInclusiveField As Double

    Private lineExtensionAmountTaxInclusiveBeforeDiscountField As Double

    Private lineExtensionAmountTaxInclusiveBeforeDiscountFieldSpecified As Boolean

    ''' <summary>
    ''' No Specified flag: the tax amount, unit price and tax-inclusive unit price are always
    ''' emitted, defaulting to 0.
    ''' </summary>
    Private lineExtensionTaxAmountField As Double

    Private unitPriceField As Double

    Private unitPriceTaxInclusiveField As Double

    Private classifiedTaxCategoryField As ClassifiedTaxCategoryType

    Private noteField As NoteType

    Private itemField As ItemType

    Private vATNoteField As NoteType

    Private extensionsField As ExtensionsType

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    Public Property OrderReference() As OrderLineReferenceType
        Get
            Return Me.orderReferenceField
        End Get
        Set(ByVal value As OrderLineReferenceType)
            Me.orderReferenceField = value
        End Set
    End Property

    Public Property DeliveryNoteReference() As DeliveryNoteLineReferenceType
        Get
            Return Me.deliveryNoteReferenceField
        End Get
        Set(ByVal value As DeliveryNoteLineReferenceType)
            Me.deliveryNoteReferenceField = value
        End Set
    End Property

    Public Property OriginalDocumentReference() As OriginalDocumentLineReferenceType
        Get
            Return Me.originalDocumentReferenceField
        End Get
        Set(ByVal value As OriginalDocumentLineReferenceType)
            Me.originalDocumentReferenceField = value
        End Set
    End Property

    Public Property InvoicedQuantity() As QuantityType
        Get
            Return Me.invoicedQuantityField
        End Get
        Set(ByVal value As QuantityType)
            Me.invoicedQuantityField = value
        End Set
    End Property

    ''' <summary>
    ''' The setter does not touch the matching flag. For example, assigning 120.5 while
    ''' LineExtensionAmountCurrSpecified is still False writes no element at all; the caller must
    ''' also set the flag to True.
    ''' </summary>
    Public Property LineExtensionAmountCurr() As Double
        Get
            Return Me.lineExtensionAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. It is read by XmlSerializer only to decide
    ''' whether to emit LineExtensionAmountCurr, and is set to True on reading when that element is
    ''' present.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountCurrSpecified() As Boolean
        Get
            Return Me.lineExtensionAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property LineExtensionAmount() As Double
        Get
            Return Me.lineExtensionAmountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountField = value
        End Set
    End Property

    Public Property LineExtensionAmountBeforeDiscount() As Double
        Get
            Return Me.lineExtensionAmountBeforeDiscountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountBeforeDiscountField = value
        End Set
    End Property

    ''' <summary>
    ''' Controls output of LineExtensionAmountBeforeDiscount in the same way; False by default.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountBeforeDiscountSpecified() As Boolean
        Get
            Return Me.lineExtensionAmountBeforeDiscountFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountBeforeDiscountFieldSpecified = value
        End Set
    End Property

    Public Property LineExtensionAmountTaxInclusiveCurr() As Double
        Get
            Return Me.lineExtensionAmountTaxInclusiveCurrField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountTaxInclusiveCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' Governs LineExtensionAmountTaxInclusiveCurr; forgetting to set it silently drops that amount
    ''' from the output.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountTaxInclusiveCurrSpecified() As Boolean
        Get
            Return Me.lineExtensionAmountTaxInclusiveCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountTaxInclusiveCurrFieldSpecified = value
        End Set
    End Property

    Public Property LineExtensionAmountTaxInclusive() As Double
        Get
            Return Me.lineExtensionAmountTaxInclusiveField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountTaxInclusiveField = value
        End Set
    End Property

    Public Property LineExtensionAmountTaxInclusiveBeforeDiscount() As Double
        Get
            Return Me.lineExtensionAmountTaxInclusiveBeforeDiscountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountTaxInclusiveBeforeDiscountField = value
        End Set
    End Property

    ''' <summary>
    ''' Governs LineExtensionAmountTaxInclusiveBeforeDiscount under the same XmlSerializer
    ''' convention.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountTaxInclusiveBeforeDiscountSpecified() As Boolean
        Get
            Return Me.lineExtensionAmountTaxInclusiveBeforeDiscountFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountTaxInclusiveBeforeDiscountFieldSpecified = value
        End Set
    End Property

    Public Property LineExtensionTaxAmount() As Double
        Get
            Return Me.lineExtensionTaxAmountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionTaxAmountField = value
        End Set
    End Property

    Public Property UnitPrice() As Double
        Get
            Return Me.unitPriceField
        End Get
        Set(ByVal value As Double)
            Me.unitPriceField = value
        End Set
    End Property

    Public Property UnitPriceTaxInclusive() As Double
        Get
            Return Me.unitPriceTaxInclusiveField
        End Get
        Set(ByVal value As Double)
            Me.unitPriceTaxInclusiveField = value
        End Set
    End Property

    Public Property ClassifiedTaxCategory() As ClassifiedTaxCategoryType
        Get
            Return Me.classifiedTaxCategoryField
        End Get
        Set(ByVal value As ClassifiedTaxCategoryType)
            Me.classifiedTaxCategoryField = value
        End Set
    End Property

    Public Property Note() As NoteType
        Get
            Return Me.noteField
        End Get
        Set(ByVal value As NoteType)
            Me.noteField = value
        End Set
    End Property

    ''' <summary>
    ''' Uses the same NoteType as Note but maps to its own element, so the two notes are set and
    ''' read separately.
    ''' </summary>
    Public Property VATNote() As NoteType
        Get
            Return Me.vATNoteField
        End Get
        Set(ByVal value As NoteType)
            Me.vATNoteField = value
        End Set
    End Property

    Public Property Item() As ItemType
        Get
            Return Me.itemField
        End Get
        Set(ByVal value As ItemType)
            Me.itemField = value
        End Set
    End Property

    ''' <summary>
    ''' Holds the line's arbitrary extra XML; Nothing means no extensions element is written.
    ''' </summary>
    Public Property Extensions() As ExtensionsType
        Get
            Return Me.extensionsField
        End Get
        Set(ByVal value As ExtensionsType)
            Me.extensionsField = value
        End Set
    End Property
End Class

''' <summary>
''' Container for XML elements outside the mapped schema, kept in a plain array that the helper
''' functions grow by one per add.
''' </summary>
<System.Serializable(),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Microsoft.VisualBasic.ComClass("055A757B-CF14-4477-B804-A707E2C7902E", "43562F8D-41F0-4ac0-AD5F-E1560A13EC0D", "50D4B534-89A3-4d77-B7BA-65837E9E1D38")> _
Public Class ExtensionsType
    Public Const ClassId As String = "055A757B-CF14-4477-B804-A707E2C7902E"
    Public Const InterfaceId As String = "43562F8D-41F0-4ac0-AD5F-E1560A13EC0D"
    Public Const EventsId As String = "50D4B534-89A3-4d77-B7BA-65837E9E1D38"

    ''' <summary>
    ''' Nothing until the first add or assignment; the helpers below treat Nothing as an empty list.
    ''' </summary>
    Private anyField() As System.Xml.XmlElement
    ''' <summary>
    ''' A cached count, recomputed from the array at the start of AnyFieldAdd and GetItemAnyField,
    ''' so assigning Any directly does not leave it wrong for those methods.
    ''' </summary>
    Private countAnyField As Integer

    ''' <summary>
    ''' XmlAnyElement makes every child element that no other member claims land in this array on
    ''' reading, and writes each array entry back out unchanged.
    ''' </summary>
    <System.Xml.Serialization.XmlAnyElementAttribute()> _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement())
            Me.anyField = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one element at the end and returns True; the only other outcome is an exception. For
    ''' an empty list, GetLengthAnyField gives 0, the count becomes 1, and the array is resized to
    ''' the single index 0, where the element is stored. With two existing elements, the count
    ''' becomes 3 and the new element goes to index 2.
    ''' </summary>
    Public Function AnyFieldAdd(ByVal aAnyField As System.Xml.XmlElement) As Boolean
        AnyFieldAdd = False

        ' Goes through GetLengthAnyField rather than anyField.Length so that a Nothing array
        ' counts as 0 instead of raising.
        Me.countAnyField = Me.GetLengthAnyField()
        Me.countAnyField += 1
        Try
            ' ReDim Preserve allocates a new array and copies the old entries, so each add costs
            ' time proportional to the current length. Any reference to the previous array stops
            ' seeing later additions.
            ReDim Preserve Me.anyField(Me.countAnyField - 1)
            Me.anyField(Me.countAnyField - 1) = aAnyField
            AnyFieldAdd = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the element at a zero-based index. Unlike GetLengthAnyField, it does not treat a
    ''' Nothing array as empty: reading Length there raises, and the Catch rethrows that exception.
    ''' </summary>
    Public Function GetItemAnyField(ByVal aIndex As Integer) As System.Xml.XmlElement
        GetItemAnyField = Nothing

        Try
            Me.countAnyField = anyField.Length

            ' Only indexes past the end are checked here. With three elements, index 3 exceeds the
            ' maximum of 2, so it throws with a message naming both 3 and 2.
            If aIndex > Me.countAnyField - 1 Then Throw New System.Exception("Dotaz na prvek " & aIndex & " ze seznamu anyField je mimo rozsah. Maximální index v seznamu anyField je " & Me.countAnyField - 1 & ".")
            GetItemAnyField = Me.anyField(aIndex)
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the number of stored elements, mapping a Nothing array to 0 through the
    ''' NullReferenceException branch instead of an explicit Nothing test.
    ''' </summary>
    Public Function GetLengthAnyField() As Integer
        GetLengthAnyField = 0

        Try
            GetLengthAnyField = anyField.Length
        Catch nre As System.NullReferenceException
            GetLengthAnyField = 0
        Catch ex As System.Exception
            Throw ex
        End Try
    End Function
End Class

<System.Serializable(),  _
        System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
        System.Diagnostics.DebuggerStepThroughAttribute(), _
        System.ComponentModel.DesignerCategoryAttribute("code"), _
        Microsoft.VisualBasic.ComClass("CB819F93-B85E-4255-BB45-881F01AD1C41", "E6F625E4-032A-4ed5-8733-5B68DC1B3886", "1A3C354A-A88A-4def-96CC-59D589E1610C")> _
        Public Class DeliveryType

    Public Const ClassId As String = "CB819F93-B85E-4255-BB45-881F01AD1C41"

    Public Const InterfaceId As String = "E6F625E4-032A-4ed5-8733-5B68DC1B3886"
    Public Const EventsId As String = "1A3C354A-A88A-4def-96CC-59D589E1610C"

    ''' <summary>
    ''' The whole delivery information is this one party; when it is Nothing, the delivery element
    ''' is written empty.
    ''' </summary>
    Private partyField As PartyType

    Public Property Party() As PartyType
        Get
            Return Me.partyField
        End Get
        Set(ByVal value As PartyType)
            Me.partyField = value
        End Set
    End Property

End Class

''' <summary>
''' Groups the identity, name, address, tax, register and contact data of one party. Each part is an
''' independent optional object that is omitted from the XML when Nothing.
''' </summary>
<System.Serializable(),  _
        System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
        System.Diagnostics.DebuggerStepThroughAttribute(), _
        System.ComponentModel.DesignerCategoryAttribute("code"), _
        Microsoft.VisualBasic.ComClass("4A6ED61C-347B-4575-BBD5-994B5832C7E4", "41F6D8F4-4EAA-4e6f-A104-818DC7266E7D", "2596E02A-6DB9-49c1-8672-5BBF4ACF9D70")> _
        Public Class PartyType
    Public Const ClassId As String = "4A6ED61C-347B-4575-BBD5-994B5832C7E4"

    Public Const InterfaceId As String = "41F6D8F4-4EAA-4e6f-A104-818DC7266E7D"
    Public Const EventsId As String = "2596E02A-6DB9-49c1-8672-5BBF4ACF9D70"

    Private partyIdentificationField As PartyIdentificationType

    Private partyNameField As PartyNameType

    Private postalAddressField As PostalAddressType

    Private partyTaxSchemeField As PartyTaxSchemeType

    Private registerIdentificationField As RegisterIdentificationType

    Private contactField As ContactType

    Public Property PartyIdentification() As PartyIdentificationType
        Get
            Return Me.partyIdentificationField
        End Get
        Set(ByVal value As PartyIdentificationType)
            Me.partyIdentificationField = value
        End Set
    End Property

    Public Property PartyName() As PartyNameType
        Get
            Return Me.partyNameField
        End Get
        Set(ByVal value As PartyNameType)
            Me.partyNameField = value
        End Set
    End Property

    Public Property PostalAddress() As PostalAddressType
        Get
            Return Me.postalAddressField
        End Get
        Set(ByVal value As PostalAddressType)
            Me.postalAddressField = value
        End Set
    End Property

    Public Property PartyTaxScheme() As PartyTaxSchemeType
        Get
            Return Me.partyTaxSchemeField
        End Get
        Set(ByVal value As PartyTaxSchemeType)
            Me.partyTaxSchemeField = value
        End Set
    End Property

    Public Property RegisterIdentification() As RegisterIdentificationType
        Get
            Return Me.registerIdentificationField
        End Get
        Set(ByVal value As RegisterIdentificationType)
            Me.registerIdentificationField = value
        End Set
    End Property

    Public Property Contact() As ContactType
        Get
            Return Me.contactField
        End Get
        Set(ByVal value As ContactType)
            Me.contactField = value
        End Set
    End Property

End Class

''' <summary>
''' Three unrelated string identifiers for a party. None is required, and nothing here checks that
''' they agree or are unique.
''' </summary>
<System.Serializable(),  _
        System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
        System.Diagnostics.DebuggerStepThroughAttribute(), _
        System.ComponentModel.DesignerCategoryAttribute("code"), _
        Microsoft.VisualBasic.ComClass("28E9B285-88BB-48a4-8964-8D78B85BBB97", "26F19D09-CE29-4441-9F54-D279350FE7F2", "335004D9-F01E-452b-9A8B-2E736713F2C4")> _
        Public Class PartyIdentificationType
    Public Const ClassId As String = "28E9B285-88BB-48a4-8964-8D78B85BBB97"

    Public Const InterfaceId As String = "26F19D09-CE29-4441-9F54-D279350FE7F2"
    Public Const EventsId As String = "335004D9-F01E-452b-9A8B-2E736713F2C4"

    Private userIDField As String

    Private catalogFirmIdentificationField As String
    Private idField As String

    Public Property UserID() As String
        Get
            Return Me.userIDField
        End Get
        Set(ByVal value As String)
            Me.userIDField = value
        End Set
    End Property

    Public Property CatalogFirmIdentification() As String
        Get
            Return Me.catalogFirmIdentificationField
        End Get
        Set(ByVal value As String)
            Me.catalogFirmIdentificationField = value
        End Set
    End Property

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property
End Class
