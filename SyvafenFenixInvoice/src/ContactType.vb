' Holds a contact's name, telephone number and e-mail address as three independent strings that
' serialize as child elements. The setters store values unchanged, and any of them may be left
' Nothing.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(ContactType.ClassId, ContactType.InterfaceId, ContactType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class ContactType

    ''' <summary>
    ''' These identifiers fix the COM registration of the class, its interface and its events, so
    ''' they must stay unchanged for existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "051BCC99-94AD-47bb-AEB1-A4E9B123A3F6"
    Public Const InterfaceId As String = "266950ED-C6EB-4b8a-AFE8-206601BFAD6F"
    Public Const EventsId As String = "DED1AAFD-C5CB-4449-A7D5-081B5A4EBADA"

    Private nameField As String

    ''' <summary>
    ''' Kept as free text, so formatting such as spaces or a leading plus sign is preserved.
    ''' </summary>
    Private telephoneField As String

    Private electronicMailField As String

    ''' <remarks/>
    Public Property Name() As String
        Get
            Return Me.nameField
        End Get
        Set(ByVal value As String)
            Me.nameField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property Telephone() As String
        Get
            Return Me.telephoneField
        End Get
        Set(ByVal value As String)
            Me.telephoneField = value
        End Set
    End Property

    ''' <remarks/>
    Public Property ElectronicMail() As String
        Get
            Return Me.electronicMailField
        End Get
        Set(ByVal value As String)
            Me.electronicMailField = value
        End Set
    End Property

End Class
