' Defines XML-serializable data classes for ISDOC invoice line items: item identifications, store
' batches, quantities with units, local reverse charge data, non-taxed deposits and contract line
' references. XmlSerializer maps each public property to an element unless an attribute maps it to
' an XML attribute or element text; nested objects such as QuantityType and NoteType become child
' elements, and null references are left out. Optional value-type members have a paired XmlIgnore
' "Specified" flag that decides whether they are written. Each class is also exposed to COM
' through ComClass with its own fixed identifiers. ItemType keeps its store batches in an array
' that grows by one slot on each add, and it derives counts from the array length.
Option Explicit On

Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Xml.Serialization

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isdoc.cz/namespace/2013"), ComClass(LocalReverseChargeType.ClassId, LocalReverseChargeType.InterfaceId, LocalReverseChargeType.EventsId)> _
Partial Public Class LocalReverseChargeType

#Region "COM GUIDs"
    ''' <summary>
    ''' ClassId, InterfaceId and EventsId are passed to the ComClass attribute above and identify
    ''' this class and its interfaces to COM; changing them breaks COM clients registered against
    ''' the old values, and every class in this file follows the same pattern.
    ''' </summary>
    Public Const ClassId As String = "86173415-2C4C-444F-BF65-26B38265F5C7"
    Public Const InterfaceId As String = "71147708-08B7-4361-B524-83D59785562E"
    Public Const EventsId As String = "22F49C9E-BECA-40FD-80FB-27986D9E7D31"
#End Region

    Private localReverseChargeCodeField As String

    ''' <summary>
    ''' Serialized as a nested quantity element with a unit attribute and a numeric text value; left
    ''' out of the XML when Nothing.
    ''' </summary>
    Private localReverseChargeQuantityField As QuantityType

    Public Property LocalReverseChargeCode() As String
        Get
            Return Me.localReverseChargeCodeField
        End Get
        Set(ByVal value As String)
            Me.localReverseChargeCodeField = value
        End Set
    End Property

    Public Property LocalReverseChargeQuantity() As QuantityType
        Get
            Return Me.localReverseChargeQuantityField
        End Get
        Set(ByVal value As QuantityType)
            Me.localReverseChargeQuantityField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(NonTaxedDepositType.ClassId, NonTaxedDepositType.InterfaceId, NonTaxedDepositType.EventsId)> _
Partial Public Class NonTaxedDepositType

#Region "COM GUIDs"
    Public Const ClassId As String = "9102E872-822E-4558-BBAC-6834A17593C4"
    Public Const InterfaceId As String = "D698247E-70EB-4521-BBDD-ECB2E9EC3D70"
    Public Const EventsId As String = "44AC19AC-C7F7-4072-A790-2D21BFEDC9FB"
#End Region

    Private idField As String

    Private variableSymbolField As String

    Private depositAmountCurrField As Double
    ''' <summary>
    ''' Follows the XmlSerializer "Specified" convention: DepositAmountCurr is written only while
    ''' this is True, and it is set to True on reading when the element is present. It defaults to
    ''' False, so a value assigned without setting the flag is not emitted.
    ''' </summary>
    Private depositAmountCurrFieldSpecified As Boolean

    ''' <summary>
    ''' Has no Specified companion, so it is always serialized and written as 0 when never assigned.
    ''' </summary>
    Private depositAmountField As Double

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    Public Property VariableSymbol() As String
        Get
            Return Me.variableSymbolField
        End Get
        Set(ByVal value As String)
            Me.variableSymbolField = value
        End Set
    End Property

    Public Property DepositAmountCurr() As Double
        Get
            Return Me.depositAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.depositAmountCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag out of the XML; the serializer still reads it by name to decide
    ''' about DepositAmountCurr.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property DepositAmountCurrSpecified() As Boolean
        Get
            Return Me.depositAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.depositAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property DepositAmount() As Double
        Get
            Return Me.depositAmountField
        End Get
        Set(ByVal value As Double)
            Me.depositAmountField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(StoreBatchType.ClassId, StoreBatchType.InterfaceId, StoreBatchType.EventsId)> _
Partial Public Class StoreBatchType

#Region "COM GUIDs"
    Public Const ClassId As String = "FBA46081-27E0-456E-98F9-89CE81520D88"
    Public Const InterfaceId As String = "40160FC8-0A36-427D-93E0-2492B4264A28"
    Public Const EventsId As String = "3DF51A36-9191-4C2F-AB0C-AD068CF8D7BF"
#End Region

    Private nameField As String

    Private noteField As NoteType

    Private expirationDateField As Date
    ''' <summary>
    ''' Controls emission of ExpirationDate the same way DepositAmountCurrSpecified does; Date is a
    ''' value type and can't be Nothing, so without the flag the default date would be written.
    ''' </summary>
    Private expirationDateFieldSpecified As Boolean

    Private specificationField As String

    Private quantityField As QuantityType

    Private batchOrSerialNumberField As BatchOrSerialNumberType

    Private sealSeriesIDField As String

    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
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
    ''' DataType "date" writes only the calendar part (yyyy-MM-dd), so any time component of the
    ''' value is dropped on serialization.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property ExpirationDate() As Date
        Get
            Return Me.expirationDateField
        End Get
        Set(ByVal value As Date)
            Me.expirationDateField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ExpirationDateSpecified() As Boolean
        Get
            Return Me.expirationDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.expirationDateFieldSpecified = value
        End Set
    End Property

    Public Property Specification() As String
        Get
            Return Me.specificationField
        End Get
        Set(ByVal value As String)
            Me.specificationField = value
        End Set
    End Property

    Public Property Quantity() As QuantityType
        Get
            Return Me.quantityField
        End Get
        Set(ByVal value As QuantityType)
            Me.quantityField = value
        End Set
    End Property

    Public Property BatchOrSerialNumber() As BatchOrSerialNumberType
        Get
            Return Me.batchOrSerialNumberField
        End Get
        Set(ByVal value As BatchOrSerialNumberType)
            Me.batchOrSerialNumberField = value
        End Set
    End Property

    Public Property SealSeriesID() As String
        Get
            Return Me.sealSeriesIDField
        End Get
        Set(ByVal value As String)
            Me.sealSeriesIDField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(QuantityType.ClassId, QuantityType.InterfaceId, QuantityType.EventsId)> _
Partial Public Class QuantityType

#Region "COM GUIDs"
    Public Const ClassId As String = "D60F318C-58F6-4A26-82F6-6DE4E62600CC"
    Public Const InterfaceId As String = "253CE6C5-E9C3-49FE-9552-111F8884BA85"
    Public Const EventsId As String = "DB1B6195-FB34-4638-AB88-C1444C21619F"
#End Region

    Private unitCodeField As String

    ''' <summary>
    ''' A Double, so fractional quantities such as 2.5 round-trip, subject to binary floating-point
    ''' precision.
    ''' </summary>
    Private valueField As Double

    ''' <summary>
    ''' Mapped to an attribute of the quantity element instead of a child element.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property unitCode() As String
        Get
            Return Me.unitCodeField
        End Get
        Set(ByVal value As String)
            Me.unitCodeField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlText places the number as the element's own content, giving output of the form
    ''' &lt;Quantity unitCode="pcs"&gt;2.5&lt;/Quantity&gt;.
    ''' </summary>
    <System.Xml.Serialization.XmlTextAttribute()> _
    Public Property Value() As Double
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As Double)
            Me.valueField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(BuyersItemIdentificationType.ClassId, BuyersItemIdentificationType.InterfaceId, BuyersItemIdentificationType.EventsId)> _
Partial Public Class BuyersItemIdentificationType

#Region "COM GUIDs"
    Public Const ClassId As String = "EB601D06-5F8B-4EE4-9E25-EB510E066E13"
    Public Const InterfaceId As String = "1A968EF7-2DC5-4D48-8CB6-81978B1CEBD1"
    Public Const EventsId As String = "19F5EF68-FC0D-41CE-9118-CABB76178DEE"
#End Region

    ''' <summary>
    ''' Each item identification type holds a single ID; they are separate classes so that each
    ''' serializes under its own element name in ItemType.
    ''' </summary>
    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(TertiarySellersItemIdentificationType.ClassId, TertiarySellersItemIdentificationType.InterfaceId, TertiarySellersItemIdentificationType.EventsId)> _
Partial Public Class TertiarySellersItemIdentificationType

#Region "COM GUIDs"
    Public Const ClassId As String = "02AD8E7A-4BCA-46C9-AB92-35B0E76A0309"
    Public Const InterfaceId As String = "C1620459-EF49-40AD-BC54-64F2E407A0EB"
    Public Const EventsId As String = "3664BA62-9B93-4A61-850A-A075E5351E5A"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(SecondarySellersItemIdentificationType.ClassId, SecondarySellersItemIdentificationType.InterfaceId, SecondarySellersItemIdentificationType.EventsId)> _
Partial Public Class SecondarySellersItemIdentificationType

#Region "COM GUIDs"
    Public Const ClassId As String = "B9F357A7-2F47-4B3D-9F60-24026D29CCE8"
    Public Const InterfaceId As String = "8401430E-D544-48D8-B525-31B7BB20CEDD"
    Public Const EventsId As String = "FCE63403-C0F8-45AC-9891-BDBD310331B3"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(SellersItemIdentificationType.ClassId, SellersItemIdentificationType.InterfaceId, SellersItemIdentificationType.EventsId)> _
Partial Public Class SellersItemIdentificationType

#Region "COM GUIDs"
    Public Const ClassId As String = "A3EAF334-CEFA-44C2-8FE8-A716331374D3"
    Public Const InterfaceId As String = "32429AA8-2F46-4778-81F3-2B5F4F126F38"
    Public Const EventsId As String = "4E444C43-A4A2-4BD6-AB59-A1D18768BBA0"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(CatalogueItemIdentificationType.ClassId, CatalogueItemIdentificationType.InterfaceId, CatalogueItemIdentificationType.EventsId)> _
Partial Public Class CatalogueItemIdentificationType

#Region "COM GUIDs"
    Public Const ClassId As String = "FCA132AC-19FC-4136-B655-430B3541E288"
    Public Const InterfaceId As String = "6E05DB1D-C652-4FED-BA29-C42672208788"
    Public Const EventsId As String = "3B48CD59-CC16-4F04-9E61-811F8ED97CEE"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), ComClass(ItemType.ClassId, ItemType.InterfaceId, ItemType.EventsId)> _
Partial Public Class ItemType

#Region "COM GUIDs"
    Public Const ClassId As String = "94CFB6C7-CC13-45D9-88D2-A9A39D6419BF"
    Public Const InterfaceId As String = "16AC0C67-533E-450E-ABA1-8A1825A5CD2C"
    Public Const EventsId As String = "ACB3D55A-8579-4068-9DDE-194EF781B3B7"
#End Region

    Private descriptionField As String

    ''' <summary>
    ''' The catalogue, seller, secondary seller, tertiary seller and buyer identifications are
    ''' independent optional children, and any that stay Nothing are omitted from the item's XML.
    ''' </summary>
    Private catalogueItemIdentificationField As CatalogueItemIdentificationType

    Private sellersItemIdentificationField As SellersItemIdentificationType

    Private secondarySellersItemIdentificationField As SecondarySellersItemIdentificationType

    Private tertiarySellersItemIdentificationField As TertiarySellersItemIdentificationType

    Private buyersItemIdentificationField As BuyersItemIdentificationType

    ''' <summary>
    ''' Stays Nothing until StoreBatchesFieldAdd runs or StoreBatches is assigned; the helper
    ''' methods below work directly on this array.
    ''' </summary>
    Private storeBatchesField() As StoreBatchType
    ''' <summary>
    ''' A scratch count that each helper overwrites from the array length on every call, so its
    ''' stored value is not reliable between calls and should not be read on its own.
    ''' </summary>
    Private countStoreBatchesField As Integer

    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set(ByVal value As String)
            Me.descriptionField = value
        End Set
    End Property

    Public Property CatalogueItemIdentification() As CatalogueItemIdentificationType
        Get
            Return Me.catalogueItemIdentificationField
        End Get
        Set(ByVal value As CatalogueItemIdentificationType)
            Me.catalogueItemIdentificationField = value
        End Set
    End Property

    Public Property SellersItemIdentification() As SellersItemIdentificationType
        Get
            Return Me.sellersItemIdentificationField
        End Get
        Set(ByVal value As SellersItemIdentificationType)
            Me.sellersItemIdentificationField = value
        End Set
    End Property

    Public Property SecondarySellersItemIdentification() As SecondarySellersItemIdentificationType
        Get
            Return Me.secondarySellersItemIdentificationField
        End Get
        Set(ByVal value As SecondarySellersItemIdentificationType)
            Me.secondarySellersItemIdentificationField = value
        End Set
    End Property

    Public Property TertiarySellersItemIdentification() As TertiarySellersItemIdentificationType
        Get
            Return Me.tertiarySellersItemIdentificationField
        End Get
        Set(ByVal value As TertiarySellersItemIdentificationType)
            Me.tertiarySellersItemIdentificationField = value
        End Set
    End Property

    Public Property BuyersItemIdentification() As BuyersItemIdentificationType
        Get
            Return Me.buyersItemIdentificationField
        End Get
        Set(ByVal value As BuyersItemIdentificationType)
            Me.buyersItemIdentificationField = value
        End Set
    End Property

    ''' <summary>
    ''' Serialized as a StoreBatches wrapper element with one StoreBatch child per entry; IsNullable
    ''' False means null entries are skipped instead of being written as nil elements.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("StoreBatch", IsNullable:=False)> _
    Public Property StoreBatches() As StoreBatchType()
        Get
            Return Me.storeBatchesField
        End Get
        Set(ByVal value As StoreBatchType())
            Me.storeBatchesField = value
        End Set
    End Property

    ''' <summary>
    ''' Appends one batch by growing the array one slot. Example: with 2 batches,
    ''' GetLengthStoreBatchesField returns 2, the count becomes 3, ReDim Preserve resizes to indexes
    ''' 0..2 keeping the old two, and the new batch lands at index 2. Since every call copies the
    ''' whole array, adding n batches costs on the order of n squared copies.
    ''' </summary>
    Public Function StoreBatchesFieldAdd(ByVal aStoreBatchesField As StoreBatchType) As Boolean
        ' The function either returns True or rethrows, so this False default is never actually
        ' returned.
        StoreBatchesFieldAdd = False
        ' Uses GetLengthStoreBatchesField rather than .Length so that a Nothing array counts as 0
        ' and the first add creates a one-element array.
        countStoreBatchesField = GetLengthStoreBatchesField()
        countStoreBatchesField += 1
        Try
            ' Preserve copies the existing elements into the resized array; without it every
            ' earlier batch would be lost.
            ReDim Preserve storeBatchesField(countStoreBatchesField - 1)
            ' The argument is stored as given, so a Nothing batch takes up a slot and is skipped
            ' when serialized.
            storeBatchesField(countStoreBatchesField - 1) = aStoreBatchesField
            StoreBatchesFieldAdd = True
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Returns the batch at a zero-based index. Unlike GetLengthStoreBatchesField, it reads .Length
    ''' directly, so calling it before any batch exists raises a NullReferenceException instead of
    ''' treating the list as empty.
    ''' </summary>
    Public Function GetItemStoreBatchesField(ByVal aIndex As Integer) As StoreBatchType
        GetItemStoreBatchesField = Nothing
        Try
            countStoreBatchesField = storeBatchesField.Length
            ' Example: with 3 batches the maximum index is 2, so asking for 5 throws this message
            ' naming 5 and 2. A negative index passes this test and fails at the array access
            ' below with the runtime's own index exception.
            If aIndex > countStoreBatchesField - 1 Then
                Throw New Exception("Dotaz na prvek " & aIndex & " ze seznamu storeBatchesField je mimo rozsah. Maximální index v seznamu storeBatchesField je " & countStoreBatchesField - 1 & ".")
            End If
            GetItemStoreBatchesField = storeBatchesField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
    End Function

    ''' <summary>
    ''' Reports the number of stored batches, turning an uninitialised array into 0 instead of an
    ''' error; StoreBatchesFieldAdd depends on this to start from an empty list.
    ''' </summary>
    Public Function GetLengthStoreBatchesField() As Integer
        GetLengthStoreBatchesField = 0
        Try
            GetLengthStoreBatchesField = storeBatchesField.Length
        Catch exNRE As NullReferenceException
            GetLengthStoreBatchesField = 0
        Catch ex As Exception
            Throw ex
        End Try
    End Function

End Class

<Serializable(), System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.3038"), System.Diagnostics.DebuggerStepThroughAttribute(), System.ComponentModel.DesignerCategoryAttribute("code"), System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isdoc.cz/namespace/2013"), ComClass(ContractLineReferenceType.ClassId, ContractLineReferenceType.InterfaceId, ContractLineReferenceType.EventsId)> _
Partial Public Class ContractLineReferenceType

#Region "COM GUIDs"
    Public Const ClassId As String = "0637D754-4E5C-40DB-9755-EBEA959E287B"
    Public Const InterfaceId As String = "346EDCDC-9645-41C4-B862-0276F5C4BEE6"
    Public Const EventsId As String = "FF5DB742-84A0-4E2E-BC1A-7EE030F509DF"
#End Region

    Private paragraphIDField As String

    ''' <summary>
    ''' Unlike ParagraphID, which is written as a child element, this value is mapped to an
    ''' attribute of the contract line reference element by the XmlAttribute marker below.
    ''' </summary>
    Private refField As String

    Public Property ParagraphID() As String
        Get
            Return Me.paragraphIDField
        End Get
        Set(ByVal value As String)
            Me.paragraphIDField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ref() As String
        Get
            Return Me.refField
        End Get
        Set(ByVal value As String)
            Me.refField = value
        End Set
    End Property

End Class
