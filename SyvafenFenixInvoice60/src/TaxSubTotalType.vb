' Holds one tax subtotal as plain XML-serializable state: eighteen Double amounts in nine pairs
' (taxable, tax and tax-inclusive, each for the base, already-claimed and difference cases), plus
' a TaxCategory reference. Every property is a direct get/set over its private field, so nothing
' is computed, rounded or validated, and any relationship between amounts is up to the caller.
' Each Curr amount is paired with an XmlIgnore'd Specified flag that XmlSerializer consults to
' decide whether that element is written, while the plain amounts are always written. Instances
' are collected by TaxTotalType through its TaxSubTotal array.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

''' <summary>
''' Some abstraction by aggregation over the base Invoice – for the case @
''' that some perceiving application: @
''' - needs to present only those information that are required for so called @
'''   human presentation of the invoice document content @
''' - needs to use less number of information without loosing of conformity @
'''   of such a subset with the standard. @ On this abstraction level the context
'''   is commercial. @
''' <para/>
''' <xs:documentation>Základ DPH v měně, v níž musí být účetnictví vedeno.</xs:documentation>
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(TaxSubTotalType.ClassId, TaxSubTotalType.InterfaceId, TaxSubTotalType.EventsId)> _
Public Class TaxSubTotalType

    ''' <summary>
    ''' These GUIDs are handed to the ComClass attribute as the class, interface and events
    ''' identifiers for COM interop; COM clients bind to these values, so changing one breaks
    ''' existing registrations, and each must stay distinct from the identifiers of the other types.
    ''' </summary>
    Public Const ClassId As String = "5332D8FF-912C-4514-A24D-4724BF8DE13A"
    Public Const InterfaceId As String = "F14C6F34-5D58-49B2-ADDB-500F6BD5E996"
    Public Const EventsId As String = "47F9406A-577D-4323-A8A4-4B24B917A795"

    ''' <summary>
    ''' Fields come in triplets: the Curr value, its Specified flag and the plain value. Flags
    ''' default to False, so a fresh instance writes none of the Curr elements but writes every
    ''' plain amount as 0.
    ''' </summary>
    Private taxableAmountCurrField As Double
    Private taxableAmountCurrFieldSpecified As Boolean
    Private taxableAmountField As Double
    Private taxAmountCurrField As Double
    Private taxAmountCurrFieldSpecified As Boolean
    Private taxAmountField As Double
    Private taxInclusiveAmountCurrField As Double
    Private taxInclusiveAmountCurrFieldSpecified As Boolean
    Private taxInclusiveAmountField As Double
    Private alreadyClaimedTaxableAmountCurrField As Double
    Private alreadyClaimedTaxableAmountCurrFieldSpecified As Boolean
    Private alreadyClaimedTaxableAmountField As Double
    Private alreadyClaimedTaxAmountCurrField As Double
    Private alreadyClaimedTaxAmountCurrFieldSpecified As Boolean
    Private alreadyClaimedTaxAmountField As Double
    Private alreadyClaimedTaxInclusiveAmountCurrField As Double
    Private alreadyClaimedTaxInclusiveAmountCurrFieldSpecified As Boolean
    Private alreadyClaimedTaxInclusiveAmountField As Double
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
    ''' It starts as Nothing and nothing in this class creates it, so a caller must assign a
    ''' TaxCategoryType before any category element can be serialized.
    ''' </summary>
    Private taxCategoryField As TaxCategoryType

    ''' <summary>
    ''' Only the Curr amount is optional: its value is written solely when
    ''' TaxableAmountCurrSpecified is True, whatever number is stored here.
    ''' </summary>
    Public Property TaxableAmountCurr() As Double
        Get
            Return Me.taxableAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.taxableAmountCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' The serializer's flag is not itself part of the XML: on write, False suppresses
    ''' TaxableAmountCurr, and on read XmlSerializer sets it True when the element is present.
    ''' Example: TaxableAmountCurr = 1000 with this flag left False serializes no element, so a
    ''' round trip returns 0.
    ''' </summary>
    <XmlIgnore()> _
    Public Property TaxableAmountCurrSpecified() As Boolean
        Get
            Return Me.taxableAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.taxableAmountCurrFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' It is always serialized, even at its default 0, because it has no Specified companion, so an
    ''' unset value and a real zero look the same in the output.
    ''' </summary>
    Public Property TaxableAmount() As Double
        Get
            Return Me.taxableAmountField
        End Get
        Set(ByVal value As Double)
            Me.taxableAmountField = value
        End Set
    End Property

    ''' <summary>
    ''' Setting this does not raise TaxAmountCurrSpecified; set both, or the value is silently
    ''' dropped on serialization.
    ''' </summary>
    Public Property TaxAmountCurr() As Double
        Get
            Return Me.taxAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.taxAmountCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' It follows the same write/read contract as TaxableAmountCurrSpecified, governing only
    ''' TaxAmountCurr.
    ''' </summary>
    <XmlIgnore()> _
    Public Property TaxAmountCurrSpecified() As Boolean
        Get
            Return Me.taxAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.taxAmountCurrFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' The value is stored as given: no check ties it to TaxableAmount through any percentage, so a
    ''' mismatch is kept and serialized unchanged.
    ''' </summary>
    Public Property TaxAmount() As Double
        Get
            Return Me.taxAmountField
        End Get
        Set(ByVal value As Double)
            Me.taxAmountField = value
        End Set
    End Property

    Public Property TaxInclusiveAmountCurr() As Double
        Get
            Return Me.taxInclusiveAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.taxInclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property TaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.taxInclusiveAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.taxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' The value is not derived: with TaxableAmount 1000 and TaxAmount 210 this still reads 0 until
    ''' a caller assigns 1210.
    ''' </summary>
    Public Property TaxInclusiveAmount() As Double
        Get
            Return Me.taxInclusiveAmountField
        End Get
        Set(ByVal value As Double)
            Me.taxInclusiveAmountField = value
        End Set
    End Property

    ''' <summary>
    ''' The already-claimed group mirrors the base group: three Curr values, each gated by its own
    ''' flag, and three plain values that are always written.
    ''' </summary>
    Public Property AlreadyClaimedTaxableAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxableAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.alreadyClaimedTaxableAmountCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' It gates AlreadyClaimedTaxableAmountCurr only; the flags are independent, so any subset of
    ''' the Curr elements may appear in the output.
    ''' </summary>
    <XmlIgnore()> _
    Public Property AlreadyClaimedTaxableAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxableAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.alreadyClaimedTaxableAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxableAmount() As Double
        Get
            Return Me.alreadyClaimedTaxableAmountField
        End Get
        Set(ByVal value As Double)
            Me.alreadyClaimedTaxableAmountField = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.alreadyClaimedTaxAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property AlreadyClaimedTaxAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.alreadyClaimedTaxAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxAmount() As Double
        Get
            Return Me.alreadyClaimedTaxAmountField
        End Get
        Set(ByVal value As Double)
            Me.alreadyClaimedTaxAmountField = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxInclusiveAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.alreadyClaimedTaxInclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property AlreadyClaimedTaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.alreadyClaimedTaxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxInclusiveAmount() As Double
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountField
        End Get
        Set(ByVal value As Double)
            Me.alreadyClaimedTaxInclusiveAmountField = value
        End Set
    End Property

    ''' <summary>
    ''' The difference group is stored, not computed: this value is not derived from the base and
    ''' already-claimed amounts, and it accepts any Double, including negatives.
    ''' </summary>
    Public Property DifferenceTaxableAmountCurr() As Double
        Get
            Return Me.differenceTaxableAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.differenceTaxableAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DifferenceTaxableAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxableAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.differenceTaxableAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property DifferenceTaxableAmount() As Double
        Get
            Return Me.differenceTaxableAmountField
        End Get
        Set(ByVal value As Double)
            Me.differenceTaxableAmountField = value
        End Set
    End Property

    Public Property DifferenceTaxAmountCurr() As Double
        Get
            Return Me.differenceTaxAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.differenceTaxAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DifferenceTaxAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.differenceTaxAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property DifferenceTaxAmount() As Double
        Get
            Return Me.differenceTaxAmountField
        End Get
        Set(ByVal value As Double)
            Me.differenceTaxAmountField = value
        End Set
    End Property

    Public Property DifferenceTaxInclusiveAmountCurr() As Double
        Get
            Return Me.differenceTaxInclusiveAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.differenceTaxInclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DifferenceTaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxInclusiveAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.differenceTaxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' This is the plain counterpart of DifferenceTaxInclusiveAmountCurr and is written
    ''' unconditionally, like the other eight plain amounts.
    ''' </summary>
    Public Property DifferenceTaxInclusiveAmount() As Double
        Get
            Return Me.differenceTaxInclusiveAmountField
        End Get
        Set(ByVal value As Double)
            Me.differenceTaxInclusiveAmountField = value
        End Set
    End Property

    ''' <summary>
    ''' The setter stores the reference without copying, so later changes to the assigned
    ''' TaxCategoryType object show through this subtotal.
    ''' </summary>
    Public Property TaxCategory() As TaxCategoryType
        Get
            Return Me.taxCategoryField
        End Get
        Set(ByVal value As TaxCategoryType)
            Me.taxCategoryField = value
        End Set
    End Property

    ''' <summary>
    ''' The parameterless constructor is needed by XmlSerializer and by COM creation; it leaves
    ''' every amount at 0, every flag False and TaxCategory as Nothing.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
