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
Global.Microsoft.VisualBasic.ComClass(ActiveOrHistoricCurrencyAndAmount_CNB_XXX.ClassId, ActiveOrHistoricCurrencyAndAmount_CNB_XXX.InterfaceId, ActiveOrHistoricCurrencyAndAmount_CNB_XXX.EventsId)> _
Partial Public Class ActiveOrHistoricCurrencyAndAmount_CNB_XXX
    
    Inherits Object
    
    ''' <summary>
    ''' Ccy has no default here, unlike the EUR variant. A Nothing value makes XmlSerializer leave
    ''' out the Ccy attribute, so the caller must set the currency.
    ''' </summary>
    Private ccyField As String
    
    ''' <summary>
    ''' The amount is written as the element text in XmlSerializer's Double form, which has no fixed
    ''' decimals. For example, 100.5 is written as "100.5", not "100.50".
    ''' </summary>
    Private valueField As Double
    
    '''<summary>
    '''poznámky  dokumentace: <CurrencyCode2Code/>
    '''</summary>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property Ccy() As String
        Get
            Return Me.ccyField
        End Get
        Set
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
    Public Const ClassId As String = "AA783D68-1E07-441B-BE60-94E690E9A45E"
    Public Const InterfaceId As String = "32C1E3ED-A269-4037-8BD5-CA3C057A164E"
    Public Const EventsId As String = "623559FF-5DB1-4B8C-86B3-3A002C61354F"
#End Region
    
End Class
