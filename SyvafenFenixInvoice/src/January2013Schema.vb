' Defines the serializable data classes that XmlSerializer maps to and from invoice XML: item
' lines with their identifiers, store batches with quantities and expiry dates, non-taxed
' deposits, local reverse-charge data, and references to lines of an earlier document. Each class
' keeps its data in private fields behind plain get/set properties and holds the others by
' reference: ItemType holds identification objects and an array of StoreBatchType, and
' StoreBatchType and LocalReverseChargeType each hold a QuantityType. Optional value-typed members
' are paired with a Boolean ...Specified property, which the serializer reads to decide whether to
' write the element and sets when it reads one. Every class is also exposed to COM through the
' ComClass attribute with three fixed identifiers of its own. ItemType adds helper functions that
' grow, index and count its store-batch array.
Imports System.Xml.Serialization

''' <summary>
''' XmlType assigns this type to the namespace named in the attribute; none of the other classes
''' here set a namespace of their own.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://isdoc.cz/namespace/invoice"), _
Global.Microsoft.VisualBasic.ComClass(LocalReverseChargeType.ClassId, LocalReverseChargeType.InterfaceId, LocalReverseChargeType.EventsId)> _
Public Class LocalReverseChargeType
#Region "ComClass"
    ''' <summary>
    ''' The ComClass attribute above reads these three constants as the COM class, interface and
    ''' event-interface identifiers, so changing one breaks clients registered against the old
    ''' value, and each class needs its own distinct set.
    ''' </summary>
    Public Const ClassId As String = "F9FA07BE-3D05-48ca-BB33-610365D781E4"
    Public Const InterfaceId As String = "12A6EE30-C62C-4027-BC07-E50FC7672D84"
    Public Const EventsId As String = "8BE61340-6CB6-4307-8A9A-10EE0D3A984E"
#End Region

    ''' <summary>
    ''' Both fields stay Nothing until set, and the serializer leaves a Nothing reference-typed
    ''' property out of the output instead of writing an empty element.
    ''' </summary>
    Private localReverseChargeCodeField As String

    ''' <summary>
    ''' The quantity is held by reference, so one QuantityType instance assigned to two owners is
    ''' written under each of them and edits to it show in both.
    ''' </summary>
    Private localReverseChargeQuantityField As QuantityType

    Public Property LocalReverseChargeCode() As String
        Get
            Return Me.localReverseChargeCodeField
        End Get
        Set(ByVal value As String)
            ' In these setters Value resolves to the setter's parameter, since Visual Basic
            ' ignores case, so the assignment stores the argument.
            Me.localReverseChargeCodeField = Value
        End Set
    End Property

    Public Property LocalReverseChargeQuantity() As QuantityType
        Get
            Return Me.localReverseChargeQuantityField
        End Get
        Set(ByVal value As QuantityType)
            Me.localReverseChargeQuantityField = Value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
Global.Microsoft.VisualBasic.ComClass(NonTaxedDepositType.ClassId, NonTaxedDepositType.InterfaceId, NonTaxedDepositType.EventsId)> _
Public Class NonTaxedDepositType
#Region "ComClass"
    Public Const ClassId As String = "8E956894-3BD4-42d3-B1A8-AF17F63D5AF2"
    Public Const InterfaceId As String = "922D78D2-C334-4cc4-81E3-79E9C2EC79D4"
    Public Const EventsId As String = "969E608F-3D46-415b-B742-C47471AC6160"
#End Region

    ''' <summary>
    ''' ID and VariableSymbol are plain strings with no format check here; whatever text is set is
    ''' written as given, and a Nothing value is omitted.
    ''' </summary>
    Private idField As String

    Private variableSymbolField As String

    ''' <summary>
    ''' A Double cannot be Nothing, so whether the DepositAmountCurr element appears depends only on
    ''' DepositAmountCurrSpecified.
    ''' </summary>
    Private depositAmountCurrField As Double

    Private depositAmountCurrFieldSpecified As Boolean

    ''' <summary>
    ''' DepositAmount has no Specified companion, so it is always written; a deposit whose amount
    ''' was never set serializes as 0.
    ''' </summary>
    Private depositAmountField As Double

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property


    Public Property VariableSymbol() As String
        Get
            Return Me.variableSymbolField
        End Get
        Set(ByVal value As String)
            Me.variableSymbolField = Value
        End Set
    End Property


    Public Property DepositAmountCurr() As Double
        Get
            Return Me.depositAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.depositAmountCurrField = Value
        End Set
    End Property


    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML, while the serializer still pairs it with
    ''' DepositAmountCurr by name: setting DepositAmountCurr to 150 but leaving this flag False
    ''' writes no DepositAmountCurr element, and reading a document that has the element sets it
    ''' True.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property DepositAmountCurrSpecified() As Boolean
        Get
            Return Me.depositAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.depositAmountCurrFieldSpecified = Value
        End Set
    End Property


    Public Property DepositAmount() As Double
        Get
            Return Me.depositAmountField
        End Get
        Set(ByVal value As Double)
            Me.depositAmountField = Value
        End Set
    End Property
End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
Global.Microsoft.VisualBasic.ComClass(StoreBatchType.ClassId, StoreBatchType.InterfaceId, StoreBatchType.EventsId)> _
Public Class StoreBatchType
#Region "ComClass"
    Public Const ClassId As String = "01C8F75D-58B4-45f3-A836-E8A48D6A9659"
    Public Const InterfaceId As String = "D3E14122-E506-4d66-B63D-DBE22B43E68A"
    Public Const EventsId As String = "C12ED3C6-B5F3-460b-8966-DA5B238B4CF2"
#End Region

    Private nameField As String

    Private noteField As NoteType

    ''' <summary>
    ''' Date is a value type that defaults to Date.MinValue, so ExpirationDateSpecified, not the
    ''' date value, decides whether anything is written.
    ''' </summary>
    Private expirationDateField As Date

    Private expirationDateFieldSpecified As Boolean

    Private specificationField As String

    Private quantityField As QuantityType

    Private batchOrSerialNumberField As BatchOrSerialNumberType

    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = Value
        End Set
    End Property

    Public Property Note() As NoteType
        Get
            Return Me.noteField
        End Get
        Set(ByVal value As NoteType)
            Me.noteField = Value
        End Set
    End Property

    ''' <summary>
    ''' DataType "date" makes the serializer write and read only the calendar date, dropping any
    ''' time of day stored in the field.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property ExpirationDate() As Date
        Get
            Return Me.expirationDateField
        End Get
        Set(ByVal value As Date)
            Me.expirationDateField = Value
        End Set
    End Property

    ''' <summary>
    ''' Set this True together with ExpirationDate, or the expiration date is silently left out;
    ''' after deserialization it tells whether the source document carried one.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ExpirationDateSpecified() As Boolean
        Get
            Return Me.expirationDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.expirationDateFieldSpecified = Value
        End Set
    End Property

    Public Property Specification() As String
        Get
            Return Me.specificationField
        End Get
        Set(ByVal value As String)
            Me.specificationField = Value
        End Set
    End Property

    Public Property Quantity() As QuantityType
        Get
            Return Me.quantityField
        End Get
        Set(ByVal value As QuantityType)
            Me.quantityField = Value
        End Set
    End Property

    Public Property BatchOrSerialNumber() As BatchOrSerialNumberType
        Get
            Return Me.batchOrSerialNumberField
        End Get
        Set(ByVal value As BatchOrSerialNumberType)
            Me.batchOrSerialNumberField = Value
        End Set
    End Property

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
Global.Microsoft.VisualBasic.ComClass(QuantityType.ClassId, QuantityType.InterfaceId, QuantityType.EventsId)> _
Public Class QuantityType
#Region "ComClass"
    Public Const ClassId As String = "21681BF0-FA7D-4de2-94A6-935835A33FE2"
    Public Const InterfaceId As String = "F0E26DD7-FEE6-4184-9711-6E934CFDCB97"
    Public Const EventsId As String = "DEEAA1F6-C2A0-4750-9F60-98AADAC1E55E"
#End Region

    ''' <summary>
    ''' The unit code becomes an XML attribute and the number becomes the element's text, so
    ''' unitCode "KGM" with Value 2.5 is written as an element carrying unitCode="KGM" whose text is
    ''' 2.5; the element's name comes from the owning property, such as Quantity in StoreBatchType.
    ''' </summary>
    Private unitCodeField As String

    ''' <summary>
    ''' The number is a Double with no Specified flag, so the text is always written, and a quantity
    ''' never given a value reads as 0.
    ''' </summary>
    Private valueField As Double

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property unitCode() As String
        Get
            Return Me.unitCodeField
        End Get
        Set(ByVal value As String)
            Me.unitCodeField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlTextAttribute()> _
    Public Property Value() As Double
        Get
            Return Me.valueField
        End Get
        Set(ByVal value As Double)
            ' The setter's parameter named value hides the property of the same name, so Value
            ' here is the argument, not a recursive read of the property.
            Me.valueField = Value
        End Set
    End Property

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.Microsoft.VisualBasic.ComClass(BuyersItemIdentificationType.ClassId, BuyersItemIdentificationType.InterfaceId, BuyersItemIdentificationType.EventsId)> _
Public Class BuyersItemIdentificationType
#Region "ComClass"
    Public Const ClassId As String = "0A616B63-892A-4865-8F2C-E1316BA7E2F8"
    Public Const InterfaceId As String = "874ED720-FA35-43b9-B2A7-81196086A842"
    Public Const EventsId As String = "EB7634F3-2E07-49a1-B7FB-3EC7F0C81F1B"
#End Region

    ''' <summary>
    ''' Each identification class around here has this same shape, a single ID string in its own
    ''' element, so ItemType can carry every kind of identifier as a separate optional child.
    ''' </summary>
    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property

End Class

''' <summary>
''' Seller's item identification (third-level field).
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.Microsoft.VisualBasic.ComClass(TertiarySellersItemIdentificationType.ClassId, TertiarySellersItemIdentificationType.InterfaceId, TertiarySellersItemIdentificationType.EventsId)> _
Public Class TertiarySellersItemIdentificationType
#Region "ComClass"
    Public Const ClassId As String = "289B222B-1BBC-4678-A0BB-230CAC5CFFA6"
    Public Const InterfaceId As String = "B3BF383B-C459-49b8-AC17-21B7E126AFA8"
    Public Const EventsId As String = "94B70588-9F4E-4dc2-9AD4-4654B189E837"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property

End Class
''' <summary>
''' Seller's item identification (second-level field).
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.Microsoft.VisualBasic.ComClass(SecondarySellersItemIdentificationType.ClassId, SecondarySellersItemIdentificationType.InterfaceId, SecondarySellersItemIdentificationType.EventsId)> _
Public Class SecondarySellersItemIdentificationType
#Region "ComClass"
    Public Const ClassId As String = "DFA54B4E-D2E1-4a08-9840-593A446FE918"
    Public Const InterfaceId As String = "282EB264-6962-4a0b-B6CE-83135337AB38"
    Public Const EventsId As String = "1D07C9E4-8BF0-4b33-AA11-0360A3A8D910"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property

End Class

''' <summary>
''' Seller's item identification.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.Microsoft.VisualBasic.ComClass(SellersItemIdentificationType.ClassId, SellersItemIdentificationType.InterfaceId, SellersItemIdentificationType.EventsId)> _
Public Class SellersItemIdentificationType
#Region "ComClass"
    Public Const ClassId As String = "0D413FB5-052A-4a26-92D0-DF25843F3B57"
    Public Const InterfaceId As String = "A51278E8-5A6D-4e30-B1D5-FCC4A8B7D913"
    Public Const EventsId As String = "42160300-314E-4c7f-B197-F1E3A375F766"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property

End Class

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.Microsoft.VisualBasic.ComClass(CatalogueItemIdentificationType.ClassId, CatalogueItemIdentificationType.InterfaceId, CatalogueItemIdentificationType.EventsId)> _
Public Class CatalogueItemIdentificationType
#Region "ComClass"
    Public Const ClassId As String = "9B55F46B-7B62-4a87-A0BA-815EB3708A5D"
    Public Const InterfaceId As String = "D9880449-F21D-4cba-BF2A-3F988E73ACB9"
    Public Const EventsId As String = "FDBD5787-863C-4718-A54B-0E6E1A80D38F"
#End Region

    Private idField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property

End Class

''' <summary>
''' ItemType groups one invoice line's description, identifiers and store batches; the three helper
''' functions at its end all work on storeBatchesField and refresh countStoreBatchesField from it.
''' </summary>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
Global.Microsoft.VisualBasic.ComClass(ItemType.ClassId, ItemType.InterfaceId, ItemType.EventsId)> _
Public Class ItemType
#Region "ComClass"
    Public Const ClassId As String = "A2E74DDE-505D-4033-9A66-6119D824D245"
    Public Const InterfaceId As String = "4C90C558-86A5-4b98-8483-AACF13B0E2AD"
    Public Const EventsId As String = "F2AD8BCE-B68C-419c-9876-00EF052EFC41"
#End Region

    ''' <summary>
    ''' Every reference-typed member of ItemType stays Nothing until assigned and is then omitted
    ''' from the XML, so an item may carry any subset of its five identification objects.
    ''' </summary>
    Private descriptionField As String

    Private catalogueItemIdentificationField As CatalogueItemIdentificationType

    Private sellersItemIdentificationField As SellersItemIdentificationType

    ''' <summary>
    ''' Seller's item identification (second-level field).
    ''' </summary>
    Private secondarySellersItemIdentificationField As SecondarySellersItemIdentificationType

    ''' <summary>
    ''' Seller's item identification (third-level field).
    ''' </summary>
    Private tertiarySellersItemIdentificationField As TertiarySellersItemIdentificationType

    Private buyersItemIdentificationField As BuyersItemIdentificationType

    ''' <summary>
    ''' The array is Nothing until the first add or assignment, and a Nothing array produces no
    ''' StoreBatches wrapper element at all.
    ''' </summary>
    Private storeBatchesField() As StoreBatchType
    ''' <summary>
    ''' Holds the array length as last computed by StoreBatchesFieldAdd or GetItemStoreBatchesField;
    ''' both recompute it from the array before use, so assigning StoreBatches directly does not
    ''' leave them with a stale count.
    ''' </summary>
    Private countStoreBatchesField As Integer

    Public Property Description() As String
        Get
            Return Me.descriptionField
        End Get
        Set(ByVal value As String)
            Me.descriptionField = Value
        End Set
    End Property


    Public Property CatalogueItemIdentification() As CatalogueItemIdentificationType
        Get
            Return Me.catalogueItemIdentificationField
        End Get
        Set(ByVal value As CatalogueItemIdentificationType)
            Me.catalogueItemIdentificationField = Value
        End Set
    End Property


    Public Property SellersItemIdentification() As SellersItemIdentificationType
        Get
            Return Me.sellersItemIdentificationField
        End Get
        Set(ByVal value As SellersItemIdentificationType)
            Me.sellersItemIdentificationField = Value
        End Set
    End Property

    ''' <summary>
    ''' Seller's item identification (second-level field).
    ''' </summary>
    Public Property SecondarySellersItemIdentification() As SecondarySellersItemIdentificationType
        Get
            Return Me.secondarySellersItemIdentificationField
        End Get
        Set(ByVal value As SecondarySellersItemIdentificationType)
            Me.secondarySellersItemIdentificationField = Value
        End Set
    End Property

    ''' <summary>
    ''' Seller's item identification (third-level field).
    ''' </summary>
    Public Property TertiarySellersItemIdentification() As TertiarySellersItemIdentificationType
        Get
            Return Me.tertiarySellersItemIdentificationField
        End Get
        Set(ByVal value As TertiarySellersItemIdentificationType)
            Me.tertiarySellersItemIdentificationField = Value
        End Set
    End Property

    Public Property BuyersItemIdentification() As BuyersItemIdentificationType
        Get
            Return Me.buyersItemIdentificationField
        End Get
        Set(ByVal value As BuyersItemIdentificationType)
            Me.buyersItemIdentificationField = Value
        End Set
    End Property

    ''' <summary>
    ''' Batches are written inside a StoreBatches wrapper element, one StoreBatch child per entry;
    ''' IsNullable False makes the serializer skip a Nothing entry rather than write a nil element.
    ''' </summary>
    <System.Xml.Serialization.XmlArrayItemAttribute("StoreBatch", IsNullable:=False)> _
    Public Property StoreBatches() As StoreBatchType()
        Get
            Return Me.storeBatchesField
        End Get
        Set(ByVal value As StoreBatchType())
            ' The caller's array itself is stored, not a copy, so later changes the caller makes
            ' to it show through this item and through the helpers below.
            Me.storeBatchesField = Value
        End Set
    End Property

    ''' <summary>
    ''' <para>
    ''' The method creates a new item in the field of 'storeBatches'
    ''' </para>
    ''' <para>
    ''' Tato metoda prida novou polozku do pole 'storeBatches'
    ''' </para>
    ''' </summary>
    ''' <param name="aStoreBatchesField">Is a new array item.
    ''' <para>
    ''' Tato instance bude pridana do pole 'storeBatchesField'.
    ''' </para>
    ''' </param>
    ''' <returns>True ok.</returns>
    ''' <remarks>
    ''' </remarks>
    Public Function StoreBatchesFieldAdd(ByVal aStoreBatchesField As StoreBatchType) As Boolean
        ' lResult is set True only after the batch is stored, and any failure leaves through the
        ' rethrow, so a value that is returned is always True.
        Dim lResult As Boolean = False
        ' The count is taken from the array rather than from the cached field, so an item whose
        ' array is Nothing starts from 0.
        If Me.storeBatchesField Is Nothing Then
            Me.countStoreBatchesField = 0
        Else
            Me.countStoreBatchesField = Me.storeBatchesField.Length
        End If
        Me.countStoreBatchesField += 1
        Try
            ' ReDim Preserve allocates a new array one slot longer and copies the old elements:
            ' with 2 batches the count becomes 3, the upper bound 2, and the new batch lands at
            ' index 2. Because the array is replaced, an array a caller fetched earlier through
            ' StoreBatches does not see the addition, and each add copies every existing element.
            ReDim Preserve Me.storeBatchesField(Me.countStoreBatchesField - 1)
            ' The argument is stored as given, including Nothing, which the serializer then skips
            ' because of IsNullable False.
            Me.storeBatchesField(Me.countStoreBatchesField - 1) = aStoreBatchesField
            lResult = True
        Catch ex As Exception
            Throw ex
        End Try
        Return lResult
    End Function

    ''' <summary>
    ''' <para>
    ''' This function that returns an object with index aIndex
    ''' </para>
    ''' <para>
    ''' Tato funkce vrati obsah pole s indexem aIndex
    ''' </para>
    ''' </summary>
    ''' <param name="aIndex">Index into item section StoreBatches.
    ''' <para>
    ''' Index do pole StoreBatches.
    ''' </para>
    ''' </param>
    ''' <returns>Instance object "StoreBatch".</returns>
    ''' <remarks></remarks>
    Public Function GetItemStoreBatchesField(ByVal aIndex As Integer) As StoreBatchType
        Dim lResult As StoreBatchType = Nothing

        'celkovy pocet
        Try
            ' On a Nothing array this line raises NullReferenceException, which is rethrown, so
            ' callers check GetLengthStoreBatchesField first when an item may have no batches.
            Me.countStoreBatchesField = Me.storeBatchesField.Length
            ' Only the upper bound is checked: with 3 batches, aIndex 3 fails because 3 > 2 and
            ' the message names 2 as the largest index, while a negative index passes here and is
            ' rejected by the array access with IndexOutOfRangeException instead.
            If aIndex > Me.countStoreBatchesField - 1 Then
                Throw New Exception("Dotaz na prvek " & CStr(aIndex) & " ze seznamu storeBatchesField je mimo rozsah. Maximální index v seznamu storeBatchesField je " & CStr(Me.countStoreBatchesField - 1) & ".")
            Else
                ' The stored reference is returned, so changing the returned batch changes the
                ' item's own array element.
                lResult = Me.storeBatchesField(aIndex)
            End If
        Catch ex As Exception
            Throw ex
        End Try

        Return lResult
    End Function

    ''' <summary>
    ''' Number of elements in an array StoreBatches
    ''' <para>
    ''' Pocet prvku pole StoreBatches
    ''' </para>
    ''' </summary>
    ''' <returns>
    ''' Return 0 if groupStoreBatches field is not used.
    ''' <para>
    ''' Pokud skupina StoreBatches neni pouzita, pak bude vracet hodnotu 0
    ''' </para>
    ''' </returns>
    ''' <remarks></remarks>
    Public Function GetLengthStoreBatchesField() As Integer
        Dim lResult As Integer = 0

        Try
            ' Reading Length on a Nothing array raises NullReferenceException, which the first
            ' handler turns into 0; unlike the other helpers this function leaves
            ' countStoreBatchesField untouched.
            lResult = Me.storeBatchesField.Length
        Catch ex As System.NullReferenceException
            lResult = 0
        Catch ex As Exception
            Throw ex
        End Try

        Return lResult
    End Function

End Class


<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.SerializableAttribute(), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
Global.Microsoft.VisualBasic.ComClass(OriginalDocumentLineReferenceType.ClassId, OriginalDocumentLineReferenceType.InterfaceId, OriginalDocumentLineReferenceType.EventsId)> _
Public Class OriginalDocumentLineReferenceType
#Region "ComClass"
    Public Const ClassId As String = "8A235EE9-A645-41a4-907F-7B3122734C6F"
    Public Const InterfaceId As String = "42BC110A-1791-4fbb-A285-06D5F43468D7"
    Public Const EventsId As String = "3A61E8B2-B5F7-4424-96F3-107AFDA0BDE3"
#End Region

    Private idField As String

    Private issueDateField As Date

    Private issueDateFieldSpecified As Boolean

    Private uUIDField As String

    Private lineIDField As String

    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = Value
        End Set
    End Property

    <System.Xml.Serialization.XmlElementAttribute(DataType:="date")> _
    Public Property IssueDate() As Date
        Get
            Return Me.issueDateField
        End Get
        Set(ByVal value As Date)
            Me.issueDateField = Value
        End Set
    End Property

    ''' <summary>
    ''' IssueDate is written only while this flag is True, and deserializing a reference that
    ''' carries an issue date sets it True, so check it before relying on IssueDate, which otherwise
    ''' holds Date.MinValue.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property IssueDateSpecified() As Boolean
        Get
            Return Me.issueDateFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.issueDateFieldSpecified = Value
        End Set
    End Property

    Public Property UUID() As String
        Get
            Return Me.uUIDField
        End Get
        Set(ByVal value As String)
            Me.uUIDField = Value
        End Set
    End Property

    Public Property LineID() As String
        Get
            Return Me.lineIDField
        End Get
        Set(ByVal value As String)
            Me.lineIDField = Value
        End Set
    End Property
End Class
