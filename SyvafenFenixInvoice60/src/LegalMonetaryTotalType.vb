' Holds an invoice's monetary totals as plain Double values that XmlSerializer reads and writes
' through the public properties, and exposes the same object to COM clients through the ComClass
' attribute. Most amounts come as a pair, a base value and a Curr value. Each optional value has a
' Boolean XxxSpecified partner that XmlSerializer finds by name: when the partner is False the
' element is left out on write, and on read it is set True when the element is present. Values
' without such a partner are always written, so an amount that was never assigned goes out as 0.
' No property checks, rounds or relates one total to another, so callers must keep the figures
' consistent.
Imports System.Xml.Serialization

<Serializable(), _
Global.System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
Global.Microsoft.VisualBasic.ComClass(LegalMonetaryTotalType.ClassId, LegalMonetaryTotalType.InterfaceId, LegalMonetaryTotalType.EventsId)> _
Public Class LegalMonetaryTotalType

    ''' <summary>
    ''' COM class identifier passed to the ComClass attribute; COM clients registered against this
    ''' GUID lose the class if it changes, so keep it fixed across builds.
    ''' </summary>
    Public Const ClassId As String = "4BE32E61-84D4-405F-86B3-E1F1A525522B"

    ''' <summary>
    ''' Identifier of the COM interface that ComClass builds from the public members; changing it,
    ''' like changing ClassId, breaks existing COM bindings.
    ''' </summary>
    Public Const InterfaceId As String = "46A7A2ED-0ADF-4B38-8A07-8680153F6A8B"

    ''' <summary>
    ''' Identifier for the COM events interface; the class declares no events, but this ComClass
    ''' form still takes all three GUIDs.
    ''' </summary>
    Public Const EventsId As String = "CC60AA31-86D2-45A7-8594-158A7F2E6C9A"

    ''' <summary>
    ''' Backing field for TaxExclusiveAmount; as a Double with no Specified partner it starts at 0
    ''' and is always serialized.
    ''' </summary>
    Private taxExclusiveAmountField As Double

    Private taxExclusiveAmountCurrField As Double

    ''' <summary>
    ''' Starts False, so the Curr element is omitted on write until a caller sets
    ''' TaxExclusiveAmountCurrSpecified to True alongside the value.
    ''' </summary>
    Private taxExclusiveAmountCurrFieldSpecified As Boolean

    Private taxInclusiveAmountField As Double

    Private taxInclusiveAmountCurrField As Double

    Private taxInclusiveAmountCurrFieldSpecified As Boolean

    Private alreadyClaimedTaxExclusiveAmountField As Double

    Private alreadyClaimedTaxExclusiveAmountCurrField As Double

    Private alreadyClaimedTaxExclusiveAmountCurrFieldSpecified As Boolean

    Private alreadyClaimedTaxInclusiveAmountField As Double

    Private alreadyClaimedTaxInclusiveAmountCurrField As Double

    Private alreadyClaimedTaxInclusiveAmountCurrFieldSpecified As Boolean

    Private differenceTaxExclusiveAmountField As Double

    Private differenceTaxExclusiveAmountCurrField As Double

    Private differenceTaxExclusiveAmountCurrFieldSpecified As Boolean

    Private differenceTaxInclusiveAmountField As Double

    Private differenceTaxInclusiveAmountCurrField As Double

    Private differenceTaxInclusiveAmountCurrFieldSpecified As Boolean

    ''' <summary>
    ''' Unlike the other base amounts, the rounding amount has its own Specified flag, so it can be
    ''' left out of the XML entirely instead of being written as 0.
    ''' </summary>
    Private payableRoundingAmountField As Double

    Private payableRoundingAmountFieldSpecified As Boolean

    Private payableRoundingAmountCurrField As Double

    Private payableRoundingAmountCurrFieldSpecified As Boolean

    Private paidDepositsAmountField As Double

    Private paidDepositsAmountCurrField As Double

    Private paidDepositsAmountCurrFieldSpecified As Boolean

    Private payableAmountField As Double

    Private payableAmountCurrField As Double

    Private payableAmountCurrFieldSpecified As Boolean

    Public Property TaxExclusiveAmount() As Double
        Get
            Return Me.taxExclusiveAmountField
        End Get
        Set(value As Double)
            Me.taxExclusiveAmountField = value
        End Set
    End Property

    Public Property TaxExclusiveAmountCurr() As Double
        Get
            Return Me.taxExclusiveAmountCurrField
        End Get
        Set(value As Double)
            ' Assigning a value here does not set TaxExclusiveAmountCurrSpecified; a caller who
            ' assigns 12.5 but leaves the flag False gets no element for it in the output.
            Me.taxExclusiveAmountCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML, and XmlSerializer still finds it through the
    ''' name TaxExclusiveAmountCurr plus Specified; renaming either property breaks the pairing
    ''' without an error, and the value is then always written.
    ''' </summary>
    <XmlIgnore()> _
    Public Property TaxExclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.taxExclusiveAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.taxExclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property TaxInclusiveAmount() As Double
        Get
            Return Me.taxInclusiveAmountField
        End Get
        Set(value As Double)
            Me.taxInclusiveAmountField = value
        End Set
    End Property

    Public Property TaxInclusiveAmountCurr() As Double
        Get
            Return Me.taxInclusiveAmountCurrField
        End Get
        Set(value As Double)
            Me.taxInclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property TaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.taxInclusiveAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.taxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxExclusiveAmount() As Double
        Get
            Return Me.alreadyClaimedTaxExclusiveAmountField
        End Get
        Set(value As Double)
            Me.alreadyClaimedTaxExclusiveAmountField = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxExclusiveAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxExclusiveAmountCurrField
        End Get
        Set(value As Double)
            Me.alreadyClaimedTaxExclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property AlreadyClaimedTaxExclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxExclusiveAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.alreadyClaimedTaxExclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxInclusiveAmount() As Double
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountField
        End Get
        Set(value As Double)
            Me.alreadyClaimedTaxInclusiveAmountField = value
        End Set
    End Property

    Public Property AlreadyClaimedTaxInclusiveAmountCurr() As Double
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountCurrField
        End Get
        Set(value As Double)
            Me.alreadyClaimedTaxInclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property AlreadyClaimedTaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.alreadyClaimedTaxInclusiveAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.alreadyClaimedTaxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property DifferenceTaxExclusiveAmount() As Double
        Get
            Return Me.differenceTaxExclusiveAmountField
        End Get
        Set(value As Double)
            Me.differenceTaxExclusiveAmountField = value
        End Set
    End Property

    Public Property DifferenceTaxExclusiveAmountCurr() As Double
        Get
            Return Me.differenceTaxExclusiveAmountCurrField
        End Get
        Set(value As Double)
            Me.differenceTaxExclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DifferenceTaxExclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxExclusiveAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.differenceTaxExclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property DifferenceTaxInclusiveAmount() As Double
        Get
            Return Me.differenceTaxInclusiveAmountField
        End Get
        Set(value As Double)
            Me.differenceTaxInclusiveAmountField = value
        End Set
    End Property

    Public Property DifferenceTaxInclusiveAmountCurr() As Double
        Get
            Return Me.differenceTaxInclusiveAmountCurrField
        End Get
        Set(value As Double)
            Me.differenceTaxInclusiveAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property DifferenceTaxInclusiveAmountCurrSpecified() As Boolean
        Get
            Return Me.differenceTaxInclusiveAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.differenceTaxInclusiveAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property PayableRoundingAmount() As Double
        Get
            Return Me.payableRoundingAmountField
        End Get
        Set(value As Double)
            Me.payableRoundingAmountField = value
        End Set
    End Property

    ''' <summary>
    ''' Controls whether PayableRoundingAmount is written; for example, with PayableRoundingAmount =
    ''' 0.03 and this flag False, the serialized totals carry no rounding element, and reading that
    ''' XML back gives 0 with the flag False.
    ''' </summary>
    <XmlIgnore()> _
    Public Property PayableRoundingAmountSpecified() As Boolean
        Get
            Return Me.payableRoundingAmountFieldSpecified
        End Get
        Set(value As Boolean)
            Me.payableRoundingAmountFieldSpecified = value
        End Set
    End Property

    Public Property PayableRoundingAmountCurr() As Double
        Get
            Return Me.payableRoundingAmountCurrField
        End Get
        Set(value As Double)
            Me.payableRoundingAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property PayableRoundingAmountCurrSpecified() As Boolean
        Get
            Return Me.payableRoundingAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.payableRoundingAmountCurrFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' PaidDepositsAmount has no Specified partner and is always written; only its Curr value is
    ''' optional.
    ''' </summary>
    Public Property PaidDepositsAmount() As Double
        Get
            Return Me.paidDepositsAmountField
        End Get
        Set(value As Double)
            Me.paidDepositsAmountField = value
        End Set
    End Property

    Public Property PaidDepositsAmountCurr() As Double
        Get
            Return Me.paidDepositsAmountCurrField
        End Get
        Set(value As Double)
            Me.paidDepositsAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property PaidDepositsAmountCurrSpecified() As Boolean
        Get
            Return Me.paidDepositsAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.paidDepositsAmountCurrFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' PayableAmount has no Specified partner, so it is always present in the XML, and a 0 here
    ''' cannot be told apart from a total that was never set.
    ''' </summary>
    Public Property PayableAmount() As Double
        Get
            Return Me.payableAmountField
        End Get
        Set(value As Double)
            Me.payableAmountField = value
        End Set
    End Property

    Public Property PayableAmountCurr() As Double
        Get
            Return Me.payableAmountCurrField
        End Get
        Set(value As Double)
            Me.payableAmountCurrField = value
        End Set
    End Property

    ''' <summary>
    ''' Like the other Specified flags, this only switches serialization of PayableAmountCurr and
    ''' does not check that the value it guards has been assigned.
    ''' </summary>
    <XmlIgnore()> _
    Public Property PayableAmountCurrSpecified() As Boolean
        Get
            Return Me.payableAmountCurrFieldSpecified
        End Get
        Set(value As Boolean)
            Me.payableAmountCurrFieldSpecified = value
        End Set
    End Property

End Class
