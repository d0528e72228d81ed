' Describes a country by an identification code and a name, both kept as plain strings.
' PostalAddressType holds one of these in its Country property.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(CountryType.ClassId, CountryType.InterfaceId, CountryType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class CountryType

    ''' <summary>
    ''' These identifiers fix the COM registration of the class, its interface and its events, so
    ''' they must stay unchanged for existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "57760BBF-C9EE-4ad9-8914-AFB44A4797B3"
    Public Const InterfaceId As String = "8CBB346A-61DE-49b0-BCB4-218D2AF24EEC"
    Public Const EventsId As String = "86207B38-07A7-4a37-92CE-915CE8891A4C"

    ''' <summary>
    ''' The code is not checked against any list here, so whatever string is assigned is serialized
    ''' as it is.
    ''' </summary>
    Private identificationCodeField As String

    Private nameField As String

    ''' <remarks/>
    Public Property IdentificationCode() As String
        Get
            Return Me.identificationCodeField
        End Get
        Set(ByVal value As String)
            Me.identificationCodeField = value
        End Set
    End Property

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
