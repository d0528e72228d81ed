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
Global.Microsoft.VisualBasic.ComClass(ActiveOrHistoricCurrencyAndAmount_CNB_EUR.ClassId, ActiveOrHistoricCurrencyAndAmount_CNB_EUR.InterfaceId, ActiveOrHistoricCurrencyAndAmount_CNB_EUR.EventsId)> _
Partial Public Class ActiveOrHistoricCurrencyAndAmount_CNB_EUR
    
    Inherits Object
    
    Private ccyField As String
    
    ''' <summary>
    ''' The amount is serialised as element text next to the Ccy attribute, the same as in the XXX
    ''' variant.
    ''' </summary>
    Private valueField As Double
    
    Public Sub New()
        MyBase.New
        ' This default means a new instance serialises as Ccy="EUR" without the caller setting
        ' anything.
        Me.ccyField = "EUR"
    End Sub
    
    '''<summary>
    '''poznámky  dokumentace: <CurrencyCode2Code/>
    '''</summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Ccy() As String
        Get
            Return Me.ccyField
        End Get
        Set
            ' No check is made here. Any string, or a Ccy attribute read back from XML, replaces
            ' the EUR default.
            Me.ccyField = value
        End Set
    End Property
    
    '''<summary>
    '''poznámky   dokumentace: <Amount/>
    '''</summary>
    <System.Xml.Serialization.XmlTextAttribute()> _
    Public Property Value() As Double
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
    
#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "CB45E258-32EF-4B05-AC57-562B08A8F320"
    Public Const InterfaceId As String = "2CABD873-93CA-420D-AD11-B6CCD1831F72"
    Public Const EventsId As String = "F75B3882-6EB6-4E29-8592-8F20A4917075"
#End Region
    
End Class
