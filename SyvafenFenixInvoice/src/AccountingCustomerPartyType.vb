' Wraps one PartyType so that the accounting customer serializes with XmlSerializer as its own
' element holding a Party child. The three identifiers below expose the class to COM.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(AccountingCustomerPartyType.ClassId, AccountingCustomerPartyType.InterfaceId, AccountingCustomerPartyType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class AccountingCustomerPartyType

    ''' <summary>
    ''' These class, interface and events identifiers fix the COM registration, so COM clients bound
    ''' to the old values would no longer find the class if they changed.
    ''' </summary>
    Public Const ClassId As String = "6073FB81-9318-4e64-BA65-276DB1E85E9B"
    Public Const InterfaceId As String = "A4DEC263-E475-4556-803E-B084519E8245"
    Public Const EventsId As String = "57DE791F-B189-414e-85FE-2BAC1F1CF768"

    ''' <summary>
    ''' Stays Nothing until assigned, and XmlSerializer then writes no Party element.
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
