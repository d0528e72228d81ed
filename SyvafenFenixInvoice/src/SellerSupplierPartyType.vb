' Wraps one PartyType so that the seller serializes with XmlSerializer as its own element holding
' a Party child. The three identifiers below expose the class to COM.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(SellerSupplierPartyType.ClassId, SellerSupplierPartyType.InterfaceId, SellerSupplierPartyType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class SellerSupplierPartyType

    ''' <summary>
    ''' These class, interface and events identifiers fix the COM registration, so COM clients bound
    ''' to the old values would no longer find the class if they changed.
    ''' </summary>
    Public Const ClassId As String = "56DEB1D8-9245-4bd7-BC12-9D2F812076E3"
    Public Const InterfaceId As String = "F755A1D0-D62A-4199-944A-16F22F5A4A16"
    Public Const EventsId As String = "EEB4EE2B-1971-4c22-91A4-A789D745B5FA"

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
