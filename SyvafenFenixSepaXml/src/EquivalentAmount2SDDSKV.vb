Option Strict Off
Option Explicit On

Imports System.Xml.Serialization
Imports System.ComponentModel


<Serializable(), _
System.Xml.Serialization.XmlType(Namespace:="urn:iso:std:iso:20022:tech:xsd:pain.001.001.03"), _
System.Diagnostics.DebuggerStepThroughAttribute(), _
System.ComponentModel.DesignerCategoryAttribute("code"), _
System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.0.30319.33440"), _
Global.Microsoft.VisualBasic.ComClass(EquivalentAmount2.ClassId, EquivalentAmount2.InterfaceId, EquivalentAmount2.EventsId)> _
Partial Public Class EquivalentAmount2
    
    Inherits Object
    
    ''' <summary>
    ''' Amt uses the XXX amount type, which has no default currency, so Ccy must be set on it.
    ''' </summary>
    Private amtField As ActiveOrHistoricCurrencyAndAmount_CNB_XXX
    
    ''' <summary>
    ''' This is a plain string and is not compared with Amt.Ccy. Declaration order puts Amt before
    ''' CcyOfTrf in the XML.
    ''' </summary>
    Private ccyOfTrfField As String
    
    '''<summary>
    '''poznámky - Poznámka: Sem patří typ ActiveOrHistoricCurrencyAndAmount_CNB_XXX, označuje se jako EqvtAmt
    '''</summary>
    Public Property Amt() As ActiveOrHistoricCurrencyAndAmount_CNB_XXX
        Get
            ' Amt is Nothing until assigned, and then the element is left out.
            Return Me.amtField
        End Get
        Set
            Me.amtField = value
        End Set
    End Property
    
    '''<summary>
    '''poznámky - 
 ''' - označuje se jako CcyOfTrf
 '''
    '''</summary>
    Public Property CcyOfTrf() As String
        Get
            Return Me.ccyOfTrfField
        End Get
        Set
            Me.ccyOfTrfField = value
        End Set
    End Property
    
#Region "COM GUIDs"
    ' These  GUIDs provide the COM identity for this class 
    ' and its COM interfaces. If you change them, existing 
    ' clients will no longer be able to access the class.
    Public Const ClassId As String = "CA0773A0-3CE4-4E0F-8C92-8923E2E3FDCC"
    Public Const InterfaceId As String = "12316E9D-AAA7-48E3-87BC-90AB9A931513"
    Public Const EventsId As String = "6510E663-DA3C-48E0-9B73-5EEADD59CB41"
#End Region
    
End Class
