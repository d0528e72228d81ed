' Holds exchange-rate details for a pain.001.001.03 payment as a COM-visible class mapped by
' XmlSerializer: the rate, its rate type code and a contract identifier. The two value-typed
' members are written only when their matching Specified flags are set by the caller, so setting a
' value without its flag gives XML without that element.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.ComponentModel


'''<summary>
'''poznámky  typ obsahující údaje o převodu cizí měny
'''</summary>
<Serializable(), _
System.Xml.Serialization.XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
Global.Microsoft.VisualBasic.ComClass(ExchangeRateInformation1.ClassId, ExchangeRateInformation1.InterfaceId, ExchangeRateInformation1.EventsId)> _
Partial Public Class ExchangeRateInformation1
    
    Inherits Object
    
    Private xchgRateField As Double
    
    ''' <summary>
    ''' Paired with XchgRate by the XmlSerializer "&lt;member&gt;Specified" convention: while False,
    ''' the rate is left out of the output, even when it is nonzero, and on reading it becomes True
    ''' when the element is present.
    ''' </summary>
    Private xchgRateFieldSpecified As Boolean
    
    Private rateTpField As ExchangeRateType1Code
    
    ''' <summary>
    ''' Same role for RateTp; an enum field always holds some value, so this flag alone tells an
    ''' unset rate type from its first enumeration member.
    ''' </summary>
    Private rateTpFieldSpecified As Boolean
    
    ''' <summary>
    ''' No Specified flag is needed here, because a Nothing string is simply omitted from the
    ''' output.
    ''' </summary>
    Private ctrctIdField As String
    
    Public Property XchgRate() As Double
        Get
            Return Me.xchgRateField
        End Get
        Set
            Me.xchgRateField = value
        End Set
    End Property
    
    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML; it only decides whether XchgRate is written.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property XchgRateSpecified() As Boolean
        Get
            Return Me.xchgRateFieldSpecified
        End Get
        Set
            Me.xchgRateFieldSpecified = value
        End Set
    End Property
    
    Public Property RateTp() As ExchangeRateType1Code
        Get
            Return Me.rateTpField
        End Get
        Set
            Me.rateTpField = value
        End Set
    End Property
    
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property RateTpSpecified() As Boolean
        Get
            Return Me.rateTpFieldSpecified
        End Get
        Set
            Me.rateTpFieldSpecified = value
        End Set
    End Property
    
    Public Property CtrctId() As String
        Get
            Return Me.ctrctIdField
        End Get
        Set
            Me.ctrctIdField = value
        End Set
    End Property
    
#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "1D7F11EA-7AB2-432D-9045-CBA2800F39D9"
    Public Const InterfaceId As String = "50168774-7372-4152-8EF9-0E5C558BD4D2"
    Public Const EventsId As String = "9D910826-0C40-4E75-8041-5C397429FEE8"
#End Region
    
End Class
