' Describes one tax category for XmlSerializer and COM clients: a percentage, a tax scheme string
' and two optional Boolean flags. Each flag has a Specified partner, because a plain Boolean
' cannot tell False apart from absent. When the partner is False, the flag's element is omitted on
' write.
Imports System.Xml.Serialization

<Serializable(), _
Global.System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
Global.Microsoft.VisualBasic.ComClass(TaxCategoryType.ClassId, TaxCategoryType.InterfaceId, TaxCategoryType.EventsId)> _
Public Class TaxCategoryType

    Public Const ClassId As String = "E77858AF-449D-400F-B341-D2583E8045BF"

    Public Const InterfaceId As String = "14303C23-C9F8-4A6B-B17E-A85F85B9BAD3"

    Public Const EventsId As String = "AB846DA6-1792-4AC8-B372-EB0F38F23F8F"

    Private percentField As Double

    ''' <summary>
    ''' The only reference-typed member; it starts as Nothing, and XmlSerializer writes no element
    ''' for a Nothing string.
    ''' </summary>
    Private taxSchemeField As String

    Private vATApplicableField As Boolean

    Private vATApplicableFieldSpecified As Boolean

    Private localReverseChargeFlagField As Boolean

    Private localReverseChargeFlagFieldSpecified As Boolean

    Public Property Percent() As Double
        Get
            Return Me.percentField
        End Get
        Set(value As Double)
            Me.percentField = value
        End Set
    End Property

    Public Property TaxScheme() As String
        Get
            Return Me.taxSchemeField
        End Get
        Set(value As String)
            Me.taxSchemeField = value
        End Set
    End Property

    Public Property VATApplicable() As Boolean
        Get
            Return Me.vATApplicableField
        End Get
        Set(value As Boolean)
            Me.vATApplicableField = value
        End Set
    End Property

    ''' <summary>
    ''' Must be set True together with VATApplicable; for example, VATApplicable = False with this
    ''' flag True writes an explicit false element, while leaving this flag False writes nothing.
    ''' </summary>
    <XmlIgnore()> _
    Public Property VATApplicableSpecified() As Boolean
        Get
            Return Me.vATApplicableFieldSpecified
        End Get
        Set(value As Boolean)
            Me.vATApplicableFieldSpecified = value
        End Set
    End Property

    Public Property LocalReverseChargeFlag() As Boolean
        Get
            Return Me.localReverseChargeFlagField
        End Get
        Set(value As Boolean)
            Me.localReverseChargeFlagField = value
        End Set
    End Property

    ''' <summary>
    ''' Works the same way for LocalReverseChargeFlag: a False flag is only written when this
    ''' partner is True.
    ''' </summary>
    <XmlIgnore()> _
    Public Property LocalReverseChargeFlagSpecified() As Boolean
        Get
            Return Me.localReverseChargeFlagFieldSpecified
        End Get
        Set(value As Boolean)
            Me.localReverseChargeFlagFieldSpecified = value
        End Set
    End Property

End Class
