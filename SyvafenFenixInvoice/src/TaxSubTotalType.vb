' Holds tax data as serializable classes: TaxTotalType carries a total tax amount and an array of
' TaxSubTotalType entries, each with taxable, tax and tax-inclusive amounts in plain,
' already-claimed and difference groups plus a TaxCategoryType, while TaxedDepositType describes a
' deposit tied to a ClassifiedTaxCategoryType. Most amounts come in pairs of a plain Double and a
' Curr Double, and the Curr value is written by XmlSerializer only when its matching XmlIgnore'd
' Specified flag is True. Each class is exposed to COM through ComClassAttribute with fixed
' identifiers and a public parameterless constructor. Sub-totals are built by assigning the
' TaxSubTotal array or by calling TaxSubTotalFieldAdd repeatedly, and are read back with
' GetLengthTaxSubTotalField and GetItemTaxSubTotalField.
Option Explicit On
Option Strict On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Windows.Forms
Imports System.Xml.Serialization


''' <summary>
''' One tax sub-total with three amount groups (base, already claimed, difference), each holding
''' taxable, tax and tax-inclusive amounts, plus the category the amounts belong to; it has no logic
''' of its own and only stores what callers or XmlSerializer put into it.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 Microsoft.VisualBasic.ComClassAttribute(TaxSubTotalType.ClassId, TaxSubTotalType.InterfaceId, TaxSubTotalType.EventsId)>  _
Public Class TaxSubTotalType
    
    ''' <summary>
    ''' These three GUID strings are handed to ComClassAttribute as the class, interface and events
    ''' identifiers, so changing any of them changes the COM identity that registered clients bind
    ''' to.
    ''' </summary>
    Public Const ClassId As String = "9CC81328-532C-4240-B35B-59CF83FE6115"
    
    Public Const InterfaceId As String = "96DE6879-F9F6-41b8-931F-1B5152A1C98F"
    
    Public Const EventsId As String = "F26C6C1E-38A9-456c-80FF-67355A8FB105"
    
    ''' <summary>
    ''' Defaults to 0 like every Double here, so an unset Curr amount cannot be told apart from a
    ''' real zero by its value alone; the Specified flag below carries that difference.
    ''' </summary>
    Private taxableAmountCurrField As Double
    
    ''' <summary>
    ''' Defaults to False, so a value stored in TaxableAmountCurr is dropped on XML output unless
    ''' this flag is also set to True.
    ''' </summary>
    Private taxableAmountCurrFieldSpecified As Boolean
    
    ''' <summary>
    ''' The plain amounts have no Specified partner, so XmlSerializer always writes them, including
    ''' a value of 0 that was never assigned.
    ''' </summary>
    Private taxableAmountField As Double
    
    Private taxInclusiveAmountCurrField As Double
    
    Private taxInclusiveAmountCurrFieldSpecified As Boolean
    
    Private taxInclusiveAmountField As Double
    
    Private taxAmountCurrField As Double
    
    Private taxAmountCurrFieldSpecified As Boolean
    
    Private taxAmountField As Double
    
    ''' <summary>
    ''' The already-claimed group repeats the same pattern of a flagged Curr amount followed by an
    ''' unflagged plain amount for the taxable, tax and tax-inclusive values.
    ''' </summary>
    Private alreadyClaimedTaxableAmountCurrField As Double
    
    Private alreadyClaimedTaxableAmountCurrFieldSpecified As Boolean
    
    Private alreadyClaimedTaxableAmountField As Double
    
    Private alreadyClaimedTaxAmountCurrField As Double
    
    Private alreadyClaimedTaxAmountCurrFieldSpecified As Boolean
    
    Private alreadyClaimedTaxAmountField As Double
    
    Private alreadyClaimedTaxInclusiveAmountCurrField As Double
    
    Private alreadyClaimedTaxInclusiveAmountCurrFieldSpecified As Boolean
    
    Private alreadyClaimedTaxInclusiveAmountField As Double
    
    ''' <summary>
    ''' The difference group uses the same Curr, Specified and plain triple as the two groups above.
    ''' </summary>
    Private differenceTaxableAmountCurrField As Double
    
    Private differenceTaxableAmountCurrFieldSpecified As Boolean
    
    Private differenceTaxableAmountField As Double
    
    Private differenceTaxAmountCurrField As Double
    
    Private differenceTaxAmountCurrFieldSpecified As Boolean
    
    Private differenceTaxAmountField As Double
    
    Private differenceTaxInclusiveAmountCurrField As Double
    
    Private differenceTaxInclusiveAmountCurrFieldSpecified As Boolean
    
    Private differenceTaxInclusiveAmountField As Double
    
    ''' <summary>
    ''' Stays Nothing until assigned; XmlSerializer leaves out a Nothing reference, so no
    ''' TaxCategory element is written in that case.
    ''' </summary>
    Private taxCategoryField As TaxCategoryType
    
    ''' <summary>
    ''' The setter does not touch TaxableAmountCurrSpecified, so a caller that wants the value
    ''' serialized must set both properties.
    ''' </summary>
    Public Property TaxableAmountCurr() As Double
        Get
            Return Me.taxableAmountCurrField
        End Get
        Set
            Me.taxableAmountCurrField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the flag from becoming an element of its own; XmlSerializer pairs it with
    ''' TaxableAmountCurr by the Specified name suffix and sets it to True when reading XML that
    ''' contains the element.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TaxableAmountCurrSpecified() As Boolean
        Get
            Return Me.taxableAmountCurrFieldSpecified
        End Get
        Set
            Me.taxableAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property TaxableAmount() As Double
        Get
            Return Me.taxableAmountField
        End Get
        Set
            Me.taxableAmountField = value
        End Set
    End Property
    
    Public Property TaxInclusiveAmountCurr() As Double
        Get
            Return Me.taxInclusiveAmountCurrField
        End Get
        Set
            Me.taxInclusiveAmountCurrField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Same pairing rule as TaxableAmountCurrSpecified, applied to TaxInclusiveAmountCurr.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.taxInclusiveAmountCurrFieldSpecified
        End Get
        Set
            Me.taxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property TaxInclusiveAmount() As Double
        Get
            Return Me.taxInclusiveAmountField
        End Get
        Set
            Me.taxInclusiveAmountField = value
        End Set
    End Property
    
    Public Property TaxAmountCurr() As Double
        Get
            Return Me.taxAmountCurrField
        End Get
        Set
            Me.taxAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TaxAmountCurrSpecified() As Boolean
        Get
            Return Me.taxAmountCurrFieldSpecified
        End Get
        Set
            Me.taxAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property TaxAmount() As Double
        Get
            Return Me.taxAmountField
        End Get
        Set
            Me.taxAmountField = value
        End Set
    End Property
    
    Public Property AlreadyClaimedTaxableAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxableAmountCurrField
        End Get
        Set
            Me.alreadyClaimedTaxableAmountCurrField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Controls whether AlreadyClaimedTaxableAmountCurr is written; the other Specified properties
    ''' in this class follow the same rule for their own Curr amount.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property AlreadyClaimedTaxableAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxableAmountCurrFieldSpecified
        End Get
        Set
            Me.alreadyClaimedTaxableAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property AlreadyClaimedTaxableAmount() As Double
        Get
            Return Me.alreadyClaimedTaxableAmountField
        End Get
        Set
            Me.alreadyClaimedTaxableAmountField = value
        End Set
    End Property
    
    Public Property AlreadyClaimedTaxAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxAmountCurrField
        End Get
        Set
            Me.alreadyClaimedTaxAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property AlreadyClaimedTaxAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxAmountCurrFieldSpecified
        End Get
        Set
            Me.alreadyClaimedTaxAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property AlreadyClaimedTaxAmount() As Double
        Get
            Return Me.alreadyClaimedTaxAmountField
        End Get
        Set
            Me.alreadyClaimedTaxAmountField = value
        End Set
    End Property
    
    Public Property AlreadyClaimedTaxInclusiveAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountCurrField
        End Get
        Set
            Me.alreadyClaimedTaxInclusiveAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property AlreadyClaimedTaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountCurrFieldSpecified
        End Get
        Set
            Me.alreadyClaimedTaxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property AlreadyClaimedTaxInclusiveAmount() As Double
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountField
        End Get
        Set
            Me.alreadyClaimedTaxInclusiveAmountField = value
        End Set
    End Property
    
    Public Property DifferenceTaxableAmountCurr() As Double
        Get
            Return Me.differenceTaxableAmountCurrField
        End Get
        Set
            Me.differenceTaxableAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DifferenceTaxableAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxableAmountCurrFieldSpecified
        End Get
        Set
            Me.differenceTaxableAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property DifferenceTaxableAmount() As Double
        Get
            Return Me.differenceTaxableAmountField
        End Get
        Set
            Me.differenceTaxableAmountField = value
        End Set
    End Property
    
    Public Property DifferenceTaxAmountCurr() As Double
        Get
            Return Me.differenceTaxAmountCurrField
        End Get
        Set
            Me.differenceTaxAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DifferenceTaxAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxAmountCurrFieldSpecified
        End Get
        Set
            Me.differenceTaxAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property DifferenceTaxAmount() As Double
        Get
            Return Me.differenceTaxAmountField
        End Get
        Set
            Me.differenceTaxAmountField = value
        End Set
    End Property
    
    Public Property DifferenceTaxInclusiveAmountCurr() As Double
        Get
            Return Me.differenceTaxInclusiveAmountCurrField
        End Get
        Set
            Me.differenceTaxInclusiveAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property DifferenceTaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxInclusiveAmountCurrFieldSpecified
        End Get
        Set
            Me.differenceTaxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property DifferenceTaxInclusiveAmount() As Double
        Get
            Return Me.differenceTaxInclusiveAmountField
        End Get
        Set
            Me.differenceTaxInclusiveAmountField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Returns the stored reference itself, so changes made through it affect this sub-total.
    ''' </summary>
    Public Property TaxCategory() As TaxCategoryType
        Get
            Return Me.taxCategoryField
        End Get
        Set
            Me.taxCategoryField = value
        End Set
    End Property
    
    ''' <summary>
    ''' A public parameterless constructor is required both by XmlSerializer to create instances
    ''' while reading and by ComClassAttribute for creation from COM.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Tax total that groups any number of TaxSubTotalType entries with an overall tax amount and an
''' optional Curr tax amount, and adds helper methods that grow and index the sub-total array.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 Microsoft.VisualBasic.ComClassAttribute(TaxTotalType.ClassId, TaxTotalType.InterfaceId, TaxTotalType.EventsId)>  _
Public Class TaxTotalType
    
    ''' <summary>
    ''' COM identifiers for TaxTotalType, used by ComClassAttribute the same way as in
    ''' TaxSubTotalType.
    ''' </summary>
    Public Const ClassId As String = "7579D83B-22CB-4145-89BD-187C1D92F2F0"
    
    Public Const InterfaceId As String = "A18A92C8-1918-492a-932E-1EF94D6039DB"
    
    Public Const EventsId As String = "B174C80A-C95A-4920-9EB5-88D709481EE6"
    
    ''' <summary>
    ''' Backing array shared by the TaxSubTotal property and the three helper methods; it is Nothing
    ''' until assigned or until the first TaxSubTotalFieldAdd call.
    ''' </summary>
    Private taxSubTotalField() As TaxSubTotalType
    
    Private taxAmountCurrField As Double
    
    Private taxAmountCurrFieldSpecified As Boolean
    
    Private taxAmountField As Double
    
    ''' <summary>
    ''' This field is private, so XmlSerializer ignores it and it stays 0 after reading XML
    ''' until GetItemTaxSubTotalField or TaxSubTotalFieldAdd resyncs it. Binary serialization under Serializable keeps
    ''' it with the array.
    ''' </summary>
    Private countTaxSubTotalField As Integer
    
    ''' <summary>
    ''' XmlElementAttribute with a name writes each array item as a repeated TaxSubTotal sibling
    ''' element with no wrapping element, and a Nothing array produces no such elements.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute("TaxSubTotal")>  _
    Public Property TaxSubTotal() As TaxSubTotalType()
        Get
            Return Me.taxSubTotalField
        End Get
        Set
            ' Assigning replaces the array reference as a whole; countTaxSubTotalField is not
            ' updated here.
            Me.taxSubTotalField = value
        End Set
    End Property
    
    Public Property TaxAmountCurr() As Double
        Get
            Return Me.taxAmountCurrField
        End Get
        Set
            Me.taxAmountCurrField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Gates whether TaxAmountCurr is written, just as the Specified properties of TaxSubTotalType
    ''' do; TaxAmount below has no such flag and is always written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TaxAmountCurrSpecified() As Boolean
        Get
            Return Me.taxAmountCurrFieldSpecified
        End Get
        Set
            Me.taxAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property TaxAmount() As Double
        Get
            Return Me.taxAmountField
        End Get
        Set
            Me.taxAmountField = value
        End Set
    End Property
    
    Public Sub New()
        MyBase.New
    End Sub
    
    ''' <summary>
    ''' Appends one sub-total to the end of the array and returns True; an exception raised while
    ''' growing the array is thrown again to the caller, so the False starting value is never
    ''' returned.
    ''' </summary>
    Public Function TaxSubTotalFieldAdd(ByVal aTaxSubTotalField As TaxSubTotalType) As Boolean
        Dim ok As Boolean = false
        ' GetLengthTaxSubTotalField reports 0 for a Nothing array, so the first call gives a count
        ' of 1; with two items already present the count becomes 3.
        Me.countTaxSubTotalField = (Me.GetLengthTaxSubTotalField + 1)
        Try 
            ' ReDim Preserve allocates a new array with upper bound count - 1 and copies the old
            ' items into it, so each call copies the whole array; for a Nothing array it creates a
            ' one-element array.
            ReDim Preserve Me.taxSubTotalField(Me.countTaxSubTotalField - 1)
            ' The new item goes into the last slot, index 2 in the three-item example; the
            ' argument is not checked, so Nothing can be appended as an item.
            Me.taxSubTotalField(Me.countTaxSubTotalField - 1) = aTaxSubTotalField
            ok = true
        Catch ex As Exception
            Throw ex
        End Try
        Return ok
    End Function
    
    ''' <summary>
    ''' Returns the sub-total at a zero-based index after refreshing countTaxSubTotalField from the
    ''' array length.
    ''' </summary>
    Public Function GetItemTaxSubTotalField(ByVal aIndex As Integer) As TaxSubTotalType
        Dim instance As TaxSubTotalType = nothing
        Try 
            ' Reads Length directly, so a Nothing array raises NullReferenceException here, which
            ' is thrown again to the caller instead of yielding an empty result.
            Me.countTaxSubTotalField = Me.taxSubTotalField.Length
            ' Checks only the upper bound: with three items, index 3 fails because 3 > 2 and the
            ' message reports 2 as the maximum index, while a negative index passes this test and
            ' fails at the array access below.
            If (aIndex > (Me.countTaxSubTotalField - 1)) Then
                Throw New System.Exception(("Dotaz na prvek " _
                                + (CType(aIndex,String) + " ze seznamu taxSubTotalField je mimo rozsah. Maximální index v seznamu taxSubTotalField je " _
                                + (CType((Me.countTaxSubTotalField - 1),String) + "."))))
            End If
            ' Returns the stored reference, not a copy, so changes made through it affect the item
            ' in this total.
            instance = Me.taxSubTotalField(aIndex)
        Catch ex As Exception
            Throw ex
        End Try
        Return instance
    End Function
    
    ''' <summary>
    ''' Gives the number of sub-totals and treats a Nothing array as empty, which lets
    ''' TaxSubTotalFieldAdd start from an unassigned array.
    ''' </summary>
    Public Function GetLengthTaxSubTotalField() As Integer
        Dim lenght As Integer = 0
        Try 
            lenght = Me.taxSubTotalField.Length
        Catch e1 As System.NullReferenceException 
            ' A Nothing array makes the Length access throw NullReferenceException, and catching
            ' it here is what maps the unassigned state to 0; any other exception is thrown again.
            lenght = 0
        Catch ex As Exception
            Throw ex
        End Try
        Return lenght
    End Function
End Class

''' <summary>
''' Describes a taxed deposit by identifier, variable symbol, taxable and tax-inclusive deposit
''' amounts, and a classified tax category, using the same Curr and Specified pairing as the tax
''' sub-total.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 Microsoft.VisualBasic.ComClassAttribute(TaxedDepositType.ClassId, TaxedDepositType.InterfaceId, TaxedDepositType.EventsId)>  _
Public Class TaxedDepositType
    
    Public Const ClassId As String = "36E91B89-5AC5-44c0-A687-577916F322BC"
    
    Public Const InterfaceId As String = "B6A4D320-CE16-45be-BB44-5079D85D17F0"
    
    Public Const EventsId As String = "E0783C95-2CC7-423a-89E5-DFB0A929DF1C"
    
    ''' <summary>
    ''' Both string fields start as Nothing, and XmlSerializer omits a Nothing string, so ID and
    ''' VariableSymbol are written only after being assigned.
    ''' </summary>
    Private idField As String
    
    Private variableSymbolField As String
    
    Private taxableDepositAmountCurrField As Double
    
    ''' <summary>
    ''' Must be True for TaxableDepositAmountCurr to be written; TaxableDepositAmount has no flag
    ''' and is always written.
    ''' </summary>
    Private taxableDepositAmountCurrFieldSpecified As Boolean
    
    Private taxableDepositAmountField As Double
    
    Private taxInclusiveDepositAmountCurrField As Double
    
    ''' <summary>
    ''' Gates TaxInclusiveDepositAmountCurr in the same way; TaxInclusiveDepositAmount is always
    ''' written.
    ''' </summary>
    Private taxInclusiveDepositAmountCurrFieldSpecified As Boolean
    
    Private taxInclusiveDepositAmountField As Double
    
    ''' <summary>
    ''' Nothing by default, in which case no ClassifiedTaxCategory element is written for the
    ''' deposit.
    ''' </summary>
    Private classifiedTaxCategoryField As ClassifiedTaxCategoryType
    
    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set
            Me.idField = value
        End Set
    End Property
    
    Public Property VariableSymbol() As String
        Get
            Return Me.variableSymbolField
        End Get
        Set
            Me.variableSymbolField = value
        End Set
    End Property
    
    Public Property TaxableDepositAmountCurr() As Double
        Get
            Return Me.taxableDepositAmountCurrField
        End Get
        Set
            Me.taxableDepositAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TaxableDepositAmountCurrSpecified() As Boolean
        Get
            Return Me.taxableDepositAmountCurrFieldSpecified
        End Get
        Set
            Me.taxableDepositAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property TaxableDepositAmount() As Double
        Get
            Return Me.taxableDepositAmountField
        End Get
        Set
            Me.taxableDepositAmountField = value
        End Set
    End Property
    
    Public Property TaxInclusiveDepositAmountCurr() As Double
        Get
            Return Me.taxInclusiveDepositAmountCurrField
        End Get
        Set
            Me.taxInclusiveDepositAmountCurrField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property TaxInclusiveDepositAmountCurrSpecified() As Boolean
        Get
            Return Me.taxInclusiveDepositAmountCurrFieldSpecified
        End Get
        Set
            Me.taxInclusiveDepositAmountCurrFieldSpecified = value
        End Set
    End Property
    
    Public Property TaxInclusiveDepositAmount() As Double
        Get
            Return Me.taxInclusiveDepositAmountField
        End Get
        Set
            Me.taxInclusiveDepositAmountField = value
        End Set
    End Property
    
    Public Property ClassifiedTaxCategory() As ClassifiedTaxCategoryType
        Get
            Return Me.classifiedTaxCategoryField
        End Get
        Set
            Me.classifiedTaxCategoryField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Parameterless constructor kept public for XmlSerializer and for COM creation.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
End Class

''' <summary>
''' Tax category attached to a deposit, holding a percentage, a calculation method, a VAT-applicable
''' flag with its Specified gate and a local reverse-charge value.
''' </summary>
<System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 Microsoft.VisualBasic.ComClassAttribute(ClassifiedTaxCategoryType.ClassId, ClassifiedTaxCategoryType.InterfaceId, ClassifiedTaxCategoryType.EventsId)>  _
Public Class ClassifiedTaxCategoryType
    
    Public Const ClassId As String = "701B3565-5255-4c85-90F3-ED3BCCC6D545"
    
    Public Const InterfaceId As String = "73368DF5-9F23-4e97-BF9A-53439FA48D32"
    
    Public Const EventsId As String = "FF711F8E-49A6-4a75-ADD3-9BC9278081DA"
    
    ''' <summary>
    ''' Has no Specified partner, so XmlSerializer always writes the percentage, 0 included when it
    ''' was never set.
    ''' </summary>
    Private percentField As Double
    
    Private vATCalculationMethodField As VATCalculationMethodType
    
    ''' <summary>
    ''' A False value is written only when vATApplicableFieldSpecified is True, so an explicit False
    ''' and an absent value can be told apart.
    ''' </summary>
    Private vATApplicableField As Boolean
    
    ''' <summary>
    ''' Set to True by XmlSerializer when VATApplicable is present in the input; callers must set it
    ''' themselves before writing.
    ''' </summary>
    Private vATApplicableFieldSpecified As Boolean
    
    Private localReverseChargeField As LocalReverseChargeType
    
    Public Property Percent() As Double
        Get
            Return Me.percentField
        End Get
        Set
            Me.percentField = value
        End Set
    End Property
    
    Public Property VATCalculationMethod() As VATCalculationMethodType
        Get
            Return Me.vATCalculationMethodField
        End Get
        Set
            Me.vATCalculationMethodField = value
        End Set
    End Property
    
    ''' <summary>
    ''' The setter leaves VATApplicableSpecified unchanged, so setting VATApplicable alone does not
    ''' make it appear in the XML.
    ''' </summary>
    Public Property VATApplicable() As Boolean
        Get
            Return Me.vATApplicableField
        End Get
        Set
            Me.vATApplicableField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()>  _
    Public Property VATApplicableSpecified() As Boolean
        Get
            Return Me.vATApplicableFieldSpecified
        End Get
        Set
            Me.vATApplicableFieldSpecified = value
        End Set
    End Property
    
    Public Property LocalReverseCharge() As LocalReverseChargeType
        Get
            Return Me.localReverseChargeField
        End Get
        Set
            Me.localReverseChargeField = value
        End Set
    End Property
    
    ''' <summary>
    ''' Parameterless constructor kept public for XmlSerializer and for COM creation.
    ''' </summary>
    Public Sub New()
        MyBase.New
    End Sub
End Class
