' Wraps one PartyType so that the buyer serializes with XmlSerializer as its own element holding a
' Party child. The three identifiers below expose the class to COM.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(BuyerCustomerPartyType.ClassId, BuyerCustomerPartyType.InterfaceId, BuyerCustomerPartyType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class BuyerCustomerPartyType

    ''' <summary>
    ''' These class, interface and events identifiers fix the COM registration, so COM clients bound
    ''' to the old values would no longer find the class if they changed.
    ''' </summary>
    Public Const ClassId As String = "C3AE341C-1BE3-47ce-BB6D-3AABA8921490"
    Public Const InterfaceId As String = "38B11490-1511-49b9-9D60-96448BD512AD"
    Public Const EventsId As String = "0ABBB81D-4968-4a6f-B26E-8E42442A93D1"

    ''' <summary>
    ''' Stays Nothing until assigned, and XmlSerializer then omits the Party element.
    ''' </summary>
    Private partyField As PartyType

    ''' <remarks/>
    Public Property Party() As PartyType
        Get
            Return Me.partyField
        End Get
        Set(ByVal value As PartyType)
            Me.partyField = value
        End Set
    End Property

End Class
