' Wraps one PartyType so that the accounting supplier serializes with XmlSerializer as its own
' element holding a Party child. The three identifiers below expose the class to COM.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(AccountingSupplierPartyType.ClassId, AccountingSupplierPartyType.InterfaceId, AccountingSupplierPartyType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class AccountingSupplierPartyType

    ''' <summary>
    ''' These class, interface and events identifiers fix the COM registration, so COM clients bound
    ''' to the old values would no longer find the class if they changed.
    ''' </summary>
    Public Const ClassId As String = "98EAC272-123E-4cd6-808C-7F1BB57E07FF"
    Public Const InterfaceId As String = "29E26319-9596-4682-AA01-81FCF49FD818"
    Public Const EventsId As String = "22D2DCBC-6A74-48c5-A4DD-B8FFC5D51988"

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
