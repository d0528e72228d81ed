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
''' <xs:documentation>Částka již přijatých résp. odeslaných záloh ze zálohové faktury zahrnutá do finálního vyúčtování, která bude v daňovém dokumentu Faktura / Dobropis / Oprávněný doklad odečtena od celkové částky k úhradě.</xs:documentation>
''' </summary>
<System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code"), _
 ComClass(TaxedDepositType.ClassId, TaxedDepositType.InterfaceId, TaxedDepositType.EventsId)> _
Public Class TaxedDepositType

    ''' <summary>
    ''' COM identity of the class, interface and events. Keep these values fixed so registered
    ''' clients keep resolving them.
    ''' </summary>
    Public Const ClassId As String = "54B6F9FE-2233-46C4-9564-6D485C428F40"
    Public Const InterfaceId As String = "5E6F4C3E-5011-445B-A583-490CCF312C85"
    Public Const EventsId As String = "CDC9C947-2BDD-4128-B51C-000A57E0E023"

    ''' <summary>
    ''' Reference members with no Specified flag. When one is Nothing, XmlSerializer omits its
    ''' element.
    ''' </summary>
    Private idField As String
    Private variableSymbolField As String
    ''' <summary>
    ''' Curr amounts are optional through their Specified flags. The plain amounts are always
    ''' written, 0 included.
    ''' </summary>
    Private taxableDepositAmountCurrField As Double
    Private taxableDepositAmountCurrFieldSpecified As Boolean
    Private taxableDepositAmountField As Double
    Private taxInclusiveDepositAmountCurrField As Double
    Private taxInclusiveDepositAmountCurrFieldSpecified As Boolean
    Private taxInclusiveDepositAmountField As Double
    Private classifiedTaxCategoryField As ClassifiedTaxCategoryType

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

    ''' <summary>
    ''' Setting this does not set TaxableDepositAmountCurrSpecified. The element appears only
    ''' once that flag is True.
    ''' </summary>
    Public Property TaxableDepositAmountCurr() As Double
        Get
            Return Me.taxableDepositAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.taxableDepositAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property TaxableDepositAmountCurrSpecified() As Boolean
        Get
            Return Me.taxableDepositAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.taxableDepositAmountCurrFieldSpecified = value
        End Set
    End Property

    ''' <summary>
    ''' Always written. An unset amount serializes as 0.
    ''' </summary>
    Public Property TaxableDepositAmount() As Double
        Get
            Return Me.taxableDepositAmountField
        End Get
        Set(ByVal value As Double)
            Me.taxableDepositAmountField = value
        End Set
    End Property

    ''' <summary>
    ''' Written only when TaxInclusiveDepositAmountCurrSpecified is True. Setting the value
    ''' alone is not enough.
    ''' </summary>
    Public Property TaxInclusiveDepositAmountCurr() As Double
        Get
            Return Me.taxInclusiveDepositAmountCurrField
        End Get
        Set(ByVal value As Double)
            Me.taxInclusiveDepositAmountCurrField = value
        End Set
    End Property

    <XmlIgnore()> _
    Public Property TaxInclusiveDepositAmountCurrSpecified() As Boolean
        Get
            Return Me.taxInclusiveDepositAmountCurrFieldSpecified
        End Get
        Set(ByVal value As Boolean)
            Me.taxInclusiveDepositAmountCurrFieldSpecified = value
        End Set
    End Property

    Public Property TaxInclusiveDepositAmount() As Double
        Get
            Return Me.taxInclusiveDepositAmountField
        End Get
        Set(ByVal value As Double)
            Me.taxInclusiveDepositAmountField = value
        End Set
    End Property

    ''' <summary>
    ''' This uses ClassifiedTaxCategoryType, not the TaxCategoryType held by the subtotals. When
    ''' it is Nothing, the element is omitted.
    ''' </summary>
    Public Property ClassifiedTaxCategory() As ClassifiedTaxCategoryType
        Get
            Return Me.classifiedTaxCategoryField
        End Get
        Set(ByVal value As ClassifiedTaxCategoryType)
            Me.classifiedTaxCategoryField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer and COM creation need this public parameterless constructor. Strings and
    ''' the category start as Nothing, amounts at 0 and flags at False.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
