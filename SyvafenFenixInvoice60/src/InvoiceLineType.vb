' Defines the XML-serializable data classes for one invoice line. Three line-reference classes
' each carry a LineID child element and a ref attribute. InvoiceLineType nests them beside
' quantity, amounts, tax category, notes, item and an ExtensionsType for free-form elements.
' XmlSerializer maps each public property to an element: reference-typed values left Nothing are
' omitted, while a Double amount is always written unless it has a Specified flag marked
' XmlIgnore, which must be True for the amount to appear. ExtensionsType keeps its elements in one
' array that AnyFieldAdd grows and that GetItemAnyField and GetLengthAnyField read.
Imports System.Xml.Serialization
Imports Syvafen.Fenix.UBL2._1
Imports Syvafen.Fenix.IndustryInvoice

'''<remarks/>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(OriginalDocumentLineReferenceType.ClassId, OriginalDocumentLineReferenceType.InterfaceId, OriginalDocumentLineReferenceType.EventsId)> _
Public Class OriginalDocumentLineReferenceType

    '''<remarks/>
    Public Const ClassId As String = "BBAE74A1-F428-41F4-A271-61D3F320F7D5"
    ''' <summary>
    ''' ComClass registers the class for COM with ClassId and these two constants, so each value
    ''' must stay unique and unchanged for COM clients already bound to it.
    ''' </summary>
    Public Const InterfaceId As String = "D9DBB26A-046E-487A-A71B-3BB471724CC4"
    Public Const EventsId As String = "FFC842CF-4DB9-40FD-9CCC-F6F34CA1E1C1"

    ''' <summary>
    ''' Serialized as a LineID child element, since the property carries no XML attribute marker;
    ''' Nothing leaves the element out.
    ''' </summary>
    Private lineIDField As String

    ''' <summary>
    ''' Backs the ref property, which XmlAttributeAttribute writes as a ref attribute on the
    ''' reference element instead of a child element; Nothing writes no attribute.
    ''' </summary>
    Private refField As String

    '''<remarks/>
    Public Property LineID() As String
        Get
            Return Me.lineIDField
        End Get
        Set(ByVal value As String)
            Me.lineIDField = Value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ref() As String
        Get
            Return Me.refField
        End Get
        Set(ByVal value As String)
            Me.refField = Value
        End Set
    End Property

End Class

'''<remarks/>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(DeliveryNoteLineReferenceType.ClassId, DeliveryNoteLineReferenceType.InterfaceId, DeliveryNoteLineReferenceType.EventsId)> _
Public Class DeliveryNoteLineReferenceType

    '''<remarks/>
    Public Const ClassId As String = "08430240-4681-486B-AE72-1C5C263A4905"
    Public Const InterfaceId As String = "D6693A49-9211-48A7-8DFC-65727361638D"
    Public Const EventsId As String = "BFF30D95-B24C-4B19-920D-062AF21F2461"

    ''' <summary>
    ''' Same LineID element and ref attribute layout as the original-document reference; the three
    ''' line-reference classes differ only in name and COM identifiers.
    ''' </summary>
    Private lineIDField As String

    Private refField As String

    '''<remarks/>
    Public Property LineID() As String
        Get
            Return Me.lineIDField
        End Get
        Set(ByVal value As String)
            Me.lineIDField = Value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ref() As String
        Get
            Return Me.refField
        End Get
        Set(ByVal value As String)
            Me.refField = Value
        End Set
    End Property

End Class

'''<remarks/>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(OrderLineReferenceType.ClassId, OrderLineReferenceType.InterfaceId, OrderLineReferenceType.EventsId)> _
Public Class OrderLineReferenceType

    '''<remarks/>
    Public Const ClassId As String = "BA191242-7206-477D-8F2E-E56525566FF5"
    Public Const InterfaceId As String = "838013C5-5829-4A23-8E66-B21B7CAC6FD4"
    Public Const EventsId As String = "AF66BA2C-9297-446C-BD83-48A8D3604860"

    ''' <summary>
    ''' Same layout again, serialized under the OrderReference element of an invoice line.
    ''' </summary>
    Private lineIDField As String

    Private refField As String

    '''<remarks/>
    Public Property LineID() As String
        Get
            Return Me.lineIDField
        End Get
        Set(ByVal value As String)
            Me.lineIDField = Value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ref() As String
        Get
            Return Me.refField
        End Get
        Set(ByVal value As String)
            Me.refField = Value
        End Set
    End Property

End Class


''' https://docs.microsoft.com/en-us/dotnet/api/system.xml.serialization.xmlserializer?redirectedfrom=MSDN&view=netframework-4.7.2#Anchor_4 
''' 
''' https://www.codeproject.com/Tips/1113931/Using-XmlSerializer-in-Visual-Basic
''' 
'''<remarks/>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(InvoiceLineType.ClassId, InvoiceLineType.InterfaceId, InvoiceLineType.EventsId)> _
Public Class InvoiceLineType

    '''<remarks/>
    Public Const ClassId As String = "91D7C8C4-2CB9-41A7-A228-64EB0E9B4587" 'InvoiceLineType
    Public Const InterfaceId As String = "8927E79D-19A2-495D-A83A-3728F5E05ED6"
    Public Const EventsId As String = "ED769B5C-A37A-48EE-A66F-9CA62D2D45B5"

    ''' <summary>
    ''' Becomes the line's ID element; like every reference-typed field here it stays Nothing until
    ''' set and is then omitted from the output.
    ''' </summary>
    Private idField As String

    ''' <summary>
    ''' Each of the four reference fields holds an object that serializes as a nested element under
    ''' its own property name.
    ''' </summary>
    Private orderReferenceField As OrderLineReferenceType

    Private deliveryNoteReferenceField As DeliveryNoteLineReferenceType

    Private originalDocumentReferenceField As OriginalDocumentLineReferenceType

    Private contractReferenceField As ContractLineReferenceType

    Private egovClassifierField As String

    Private invoicedQuantityField As QuantityType

    ''' <summary>
    ''' A Double cannot be Nothing, so without a Specified flag it would always be written, even at
    ''' its default 0; this one is paired with the flag below.
    ''' </summary>
    Private lineExtensionAmountCurrField As Double

    ''' <summary>
    ''' Must be True for LineExtensionAmountCurr to appear in the XML; XmlSerializer also sets it
    ''' when it reads a document that contains the element. Assigning the amount alone leaves it
    ''' False, and the element is dropped.
    ''' </summary>
    Private lineExtensionAmountCurrFieldSpecified As Boolean

    ''' <summary>
    ''' Has no Specified partner, so it is written on every serialization, as 0 if never assigned;
    ''' the same holds for the tax-inclusive amount, the tax amount and both unit prices.
    ''' </summary>
    Private lineExtensionAmountField As Double

    ''' <summary>
    ''' Optional like the Curr amount: written only while its Specified flag is True.
    ''' </summary>
    Private lineExtensionAmountBeforeDiscountField As Double

    Private lineExtensionAmountBeforeDiscountFieldSpecified As Boolean

    ''' <summary>
    ''' Optional as well, gated by the flag that follows it.
    ''' </summary>
    Private lineExtensionAmountTaxInclusiveCurrField As Double

    Private lineExtensionAmountTaxInclusiveCurrFieldSpecified As Boolean

    Private lineExtensionAmountTaxInclusiveField As Double

    ''' <summary>
    ''' Optional, gated by the flag that follows it; the plain tax-inclusive amount above has no
    ''' such flag and is always written.
    ''' </summary>
    Private lineExtensionAmountTaxInclusiveBeforeDiscountField As Double

    Private lineExtensionAmountTaxInclusiveBeforeDiscountFieldSpecified As Boolean

    Private lineExtensionTaxAmountField As Double

    Private unitPriceField As Double

    Private unitPriceTaxInclusiveField As Double

    Private classifiedTaxCategoryField As ClassifiedTaxCategoryType

    Private noteField As NoteType

    Private itemField As ItemType

    ''' <summary>
    ''' Shares NoteType with noteField but serializes under its own VATNote element name.
    ''' </summary>
    Private vATNoteField As NoteType

    ''' <summary>
    ''' Holds free-form extension elements gathered by ExtensionsType.
    ''' </summary>
    Private extensionsField As ExtensionsType

    '''<remarks/>
    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property OrderReference() As OrderLineReferenceType
        Get
            Return Me.orderReferenceField
        End Get
        Set(ByVal value As OrderLineReferenceType)
            Me.orderReferenceField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property DeliveryNoteReference() As DeliveryNoteLineReferenceType
        Get
            Return Me.deliveryNoteReferenceField
        End Get
        Set(ByVal value As DeliveryNoteLineReferenceType)
            Me.deliveryNoteReferenceField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property OriginalDocumentReference() As OriginalDocumentLineReferenceType
        Get
            Return Me.originalDocumentReferenceField
        End Get
        Set(ByVal value As OriginalDocumentLineReferenceType)
            Me.originalDocumentReferenceField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property ContractReference() As ContractLineReferenceType
        Get
            Return Me.contractReferenceField
        End Get
        Set(ByVal value As ContractLineReferenceType)
            Me.contractReferenceField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property EgovClassifier() As String
        Get
            Return Me.egovClassifierField
        End Get
        Set(ByVal value As String)
            Me.egovClassifierField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property InvoicedQuantity() As QuantityType
        Get
            Return Me.invoicedQuantityField
        End Get
        Set(ByVal value As QuantityType)
            Me.invoicedQuantityField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property LineExtensionAmountCurr() As Double
        Get
            Return Me.lineExtensionAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountCurrField = Value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountCurrSpecified() As Boolean
        Get
            ' XmlIgnoreAttribute keeps the flag itself out of the XML; XmlSerializer finds it by
            ' the property name plus Specified and uses it to decide whether
            ' LineExtensionAmountCurr is written.
            Return Me.lineExtensionAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountCurrFieldSpecified = Value
        End Set
    End Property

    '''<remarks/>
    Public Property LineExtensionAmount() As Double
        Get
            Return Me.lineExtensionAmountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property LineExtensionAmountBeforeDiscount() As Double
        Get
            Return Me.lineExtensionAmountBeforeDiscountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountBeforeDiscountField = Value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountBeforeDiscountSpecified() As Boolean
        Get
            ' Gates LineExtensionAmountBeforeDiscount the same way.
            Return Me.lineExtensionAmountBeforeDiscountFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountBeforeDiscountFieldSpecified = Value
        End Set
    End Property

    '''<remarks/>
    Public Property LineExtensionAmountTaxInclusiveCurr() As Double
        Get
            Return Me.lineExtensionAmountTaxInclusiveCurrField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountTaxInclusiveCurrField = Value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountTaxInclusiveCurrSpecified() As Boolean
        Get
            ' Gates LineExtensionAmountTaxInclusiveCurr the same way.
            Return Me.lineExtensionAmountTaxInclusiveCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountTaxInclusiveCurrFieldSpecified = Value
        End Set
    End Property

    '''<remarks/>
    Public Property LineExtensionAmountTaxInclusive() As Double
        Get
            Return Me.lineExtensionAmountTaxInclusiveField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountTaxInclusiveField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property LineExtensionAmountTaxInclusiveBeforeDiscount() As Double
        Get
            Return Me.lineExtensionAmountTaxInclusiveBeforeDiscountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionAmountTaxInclusiveBeforeDiscountField = Value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property LineExtensionAmountTaxInclusiveBeforeDiscountSpecified() As Boolean
        Get
            ' Gates LineExtensionAmountTaxInclusiveBeforeDiscount the same way.
            Return Me.lineExtensionAmountTaxInclusiveBeforeDiscountFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.lineExtensionAmountTaxInclusiveBeforeDiscountFieldSpecified = Value
        End Set
    End Property

    '''<remarks/>
    Public Property LineExtensionTaxAmount() As Double
        Get
            Return Me.lineExtensionTaxAmountField
        End Get
        Set(ByVal value As Double)
            Me.lineExtensionTaxAmountField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property UnitPrice() As Double
        Get
            Return Me.unitPriceField
        End Get
        Set(ByVal value As Double)
            Me.unitPriceField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property UnitPriceTaxInclusive() As Double
        Get
            Return Me.unitPriceTaxInclusiveField
        End Get
        Set(ByVal value As Double)
            Me.unitPriceTaxInclusiveField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property ClassifiedTaxCategory() As ClassifiedTaxCategoryType
        Get
            Return Me.classifiedTaxCategoryField
        End Get
        Set(ByVal value As ClassifiedTaxCategoryType)
            Me.classifiedTaxCategoryField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property Note() As NoteType
        Get
            Return Me.noteField
        End Get
        Set(ByVal value As NoteType)
            Me.noteField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property VATNote() As NoteType
        Get
            Return Me.vATNoteField
        End Get
        Set(ByVal value As NoteType)
            Me.vATNoteField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property Item() As ItemType
        Get
            Return Me.itemField
        End Get
        Set(ByVal value As ItemType)
            Me.itemField = Value
        End Set
    End Property

    '''<remarks/>
    Public Property Extensions() As ExtensionsType
        Get
            Return Me.extensionsField
        End Get
        Set(ByVal value As ExtensionsType)
            Me.extensionsField = Value
        End Set
    End Property

End Class


''' <remarks>Pozor: Pokud jsou ukládány objekty v kolekci, pak klíč musí být Integer.</remarks>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(ExtensionsType.ClassId, ExtensionsType.InterfaceId, ExtensionsType.EventsId)> _
Public Class ExtensionsType

    '''<remarks/>
    Public Const ClassId As String = "397D12EE-EFC9-4B85-B599-43FDD6F917C6"
    ''' <summary>
    ''' Same COM registration rule as the other classes: these GUIDs must stay unique and stable.
    ''' </summary>
    Public Const InterfaceId As String = "39433DE0-8C95-4BA4-AFC0-34860288BE45"
    Public Const EventsId As String = "8F504C8F-334A-493A-83CE-34CA78FA9D15"

    ''' <summary>
    ''' XmlAnyElementAttribute on Any collects every child element that matches no property when
    ''' reading, and writes them back as they are when writing.
    ''' </summary>
    Private anyField() As System.Xml.XmlElement

    ''' <summary>
    ''' A scratch count that AnyFieldAdd and GetItemAnyField reset from anyField.Length before using
    ''' it, so it carries no state between calls; the Any setter does not touch it.
    ''' </summary>
    Private countAnyField As Integer


    '''<remarks/>
    <System.Xml.Serialization.XmlAnyElementAttribute()> _
    Public Property Any() As System.Xml.XmlElement()
        Get
            Return Me.anyField
        End Get
        Set(ByVal value As System.Xml.XmlElement())
            ' Replaces the whole array; later AnyFieldAdd calls append to whatever was assigned,
            ' including Nothing.
            Me.anyField = Value
        End Set
    End Property

    '''<remarks/>
    Public Function AnyFieldAdd(ByVal aAnyField As System.Xml.XmlElement) As Boolean
        ' Appends one element by growing the array by one slot. For example, with two elements
        ' present the count becomes 3, the upper bound becomes 2, and the new element lands at
        ' index 2.
        Dim Vysledek As Boolean = False
        'Zvetsim pocet jiz pridanych prvku Item v poli anyField
        If anyField Is Nothing Then
            ' A Nothing array counts as empty, so the first add creates a one-slot array with
            ' upper bound 0.
            countAnyField = 0
        Else
            countAnyField = anyField.Length
        End If
        countAnyField += 1
        Try
            ' ReDim Preserve allocates an array with countAnyField slots and copies the existing
            ' elements into it, so earlier indexes keep their elements.
            ReDim Preserve anyField(countAnyField - 1)
            anyField(countAnyField - 1) = aAnyField
            ' Reached only after the store succeeds, so the function returns True whenever it
            ' returns; a failure leaves as the rethrown exception instead.
            Vysledek = True
        Catch ex As Exception
            Throw ex
        End Try
        Return Vysledek
    End Function

    '''<remarks/>
    Public Function GetItemAnyField(ByVal aIndex As Integer) As System.Xml.XmlElement

        Dim vysledek As System.Xml.XmlElement = Nothing
        ' Reads the current length into countAnyField first; with anyField Nothing that read
        ' throws NullReferenceException, which the catch rethrows to the caller.
        Try
            'Pokud je aIndex větší než využité místo podepíši chybu
            countAnyField = anyField.Length
            ' Upper-bound check: with three elements the maximum index is 2, so aIndex 3 raises
            ' the message naming 2. A negative aIndex passes this check and the array access below
            ' throws IndexOutOfRangeException instead.
            If aIndex > countAnyField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu anyField je mimo rozsah. Maximální index v seznamu anyField je " & countAnyField - 1 & ".")
            End If
            vysledek = anyField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return vysledek
    End Function

    ''' <summary>
    ''' Returns the element count without touching countAnyField. An Any array that was never filled
    ''' gives 0 through the NullReferenceException catch, and an assigned empty array also gives 0.
    ''' </summary>
    Public Function GetLengthAnyField() As Integer
        Dim vysledek As Integer = 0
        Try
            vysledek = anyField.Length
        Catch ex As NullReferenceException
            vysledek = 0
        Catch ex As Exception
            ' Any other exception is passed on to the caller.
            Throw ex
        End Try
        Return vysledek
    End Function

End Class
