' Wraps a single party name string that is stored and returned as given. PartyType holds it as
' PartyName, so when serialized the name sits one element below the party.
Option Explicit On

Imports System.Xml.Serialization

'''<remarks/>
<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClass(PartyNameType.ClassId, PartyNameType.InterfaceId, PartyNameType.EventsId)> Partial Public Class PartyNameType

    ''' <summary>
    ''' These are the COM identifiers for the ComClass attribute; the name field that follows starts
    ''' as Nothing until assigned.
    ''' </summary>
    Public Const ClassId As String = "8BAE30AF-A10E-4E50-A02C-123F927D0D63"
    Public Const InterfaceId As String = "9CB9FD29-D6E0-4373-9456-B59D522C23A8"
    Public Const EventsId As String = "2D0783E2-0CB2-4DF9-BFAB-ADFA8A0CA4B8"
    Private nameField As String

    '''<remarks/>
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property
End Class
