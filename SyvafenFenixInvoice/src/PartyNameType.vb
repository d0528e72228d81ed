' Holds a single party name string that serializes as a Name child element. The identifiers below
' register the class for COM.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(PartyNameType.ClassId, PartyNameType.InterfaceId, PartyNameType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class PartyNameType

    ''' <summary>
    ''' These class, interface and events identifiers fix the COM registration, so COM clients bound
    ''' to the old values would no longer find the class if they changed.
    ''' </summary>
    Public Const ClassId As String = "0015CE1D-1AB0-42f6-AE2D-26FFDCB69E25"
    Public Const InterfaceId As String = "CABCBABC-2742-415a-A6E9-E48623FBB5DC"
    Public Const EventsId As String = "03511392-D64F-4996-A29D-478DBD77EBBC"

    Private nameField As String

    ''' <remarks/>
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

End Class
