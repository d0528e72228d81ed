' Holds one PartyType so that the buyer serializes as its own element with a Party child. It is
' also exposed to COM, where clients can read or replace the party.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("767B23E8-F11B-41CC-B31C-A0838A7DB3C6", "F06B4FE2-B5C4-4D40-BE01-2FF28D893D02", "D0E90BAB-ED8B-4E53-ABC6-C911076B1893")>  _
Public Class BuyerCustomerPartyType
    ''' <summary>
    ''' The three constants repeat the GUIDs given to ComClass, so keep each pair identical.
    ''' </summary>
    Public Const ClassId As String = "767B23E8-F11B-41CC-B31C-A0838A7DB3C6"
    Public Const InterfaceId As String = "F06B4FE2-B5C4-4D40-BE01-2FF28D893D02"
    Public Const EventsId As String = "D0E90BAB-ED8B-4E53-ABC6-C911076B1893"

    Public Property Party() As PartyType
        Get
            Return Me.partyField
        End Get
        Set(ByVal value As PartyType)
            Me.partyField = value
        End Set
    End Property

    ''' <summary>
    ''' Starts as Nothing, and XmlSerializer then leaves the Party element out of the output.
    ''' </summary>
    Private partyField As PartyType
End Class
