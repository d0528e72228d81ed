' Holds one PartyType so that the seller serializes as its own element with a Party child. It is
' also exposed to COM, where clients can read or replace the party.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("5D4206C9-3B1D-4A20-8BAF-E1ABBCDB63D0", "FC8C8E68-73FA-4423-8673-E2B4FB4ABA7C", "0FD7BD03-2531-4458-A49E-F4FC8ECA67E2")>  _
Public Class SellerSupplierPartyType
    ''' <summary>
    ''' The three constants repeat the GUIDs given to ComClass, so keep each pair identical.
    ''' </summary>
    Public Const ClassId As String = "5D4206C9-3B1D-4A20-8BAF-E1ABBCDB63D0"
    Public Const InterfaceId As String = "FC8C8E68-73FA-4423-8673-E2B4FB4ABA7C"
    Public Const EventsId As String = "0FD7BD03-2531-4458-A49E-F4FC8ECA67E2"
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
