' Holds one PartyType so that the accounting supplier serializes as its own element with a Party
' child. It is also exposed to COM, where clients can read or replace the party.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("724F87B3-8076-416D-82B5-F7898C94D558", "A57DE4E3-C0DC-45FB-B144-D40BB9F408A6", "169FF5FB-A2A4-473D-9F66-DF38BB484E07")>  _
Public Class AccountingSupplierPartyType
    ''' <summary>
    ''' The three constants repeat the GUIDs given to ComClass, so keep each pair identical.
    ''' </summary>
    Public Const ClassId As String = "724F87B3-8076-416D-82B5-F7898C94D558"
    Public Const InterfaceId As String = "A57DE4E3-C0DC-45FB-B144-D40BB9F408A6"
    Public Const EventsId As String = "169FF5FB-A2A4-473D-9F66-DF38BB484E07"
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
