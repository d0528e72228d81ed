' Holds one PartyType so that the accounting customer serializes as its own element with a Party
' child. It is also exposed to COM, where clients can read or replace the party.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization


<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("7072FBD0-7FD5-4D29-B946-71EDC67F6045", "5E06DB3F-181C-4251-8095-E8F2E991632A", "653814C6-5D07-41DE-96D8-86592B51F540")>  _
Public Class AccountingCustomerPartyType
    ''' <summary>
    ''' The three constants repeat the GUIDs given to ComClass, so keep each pair identical.
    ''' </summary>
    Public Const ClassId As String = "7072FBD0-7FD5-4D29-B946-71EDC67F6045"
    Public Const InterfaceId As String = "5E06DB3F-181C-4251-8095-E8F2E991632A"
    Public Const EventsId As String = "653814C6-5D07-41DE-96D8-86592B51F540"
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
