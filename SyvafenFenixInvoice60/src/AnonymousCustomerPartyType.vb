' Identifies a customer only by an identifier and the scheme that identifier belongs to, not by a
' full party record. Both serialize as ID and IDScheme elements in the namespace set by XmlType.
' The values are plain strings and are never checked, and COM clients reach them through the
' ComClass interface.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://isdoc.cz/namespace/2013"),  _
 Microsoft.VisualBasic.ComClassAttribute("9B2CF503-51B9-45D3-9D6F-5A159784BD77", "233EFE83-8C24-45BD-8C72-AD26DAEDC293", "3D07F512-D19D-4C9C-9C13-AA5CA3CAC69A")>  _
Public Class AnonymousCustomerPartyType
    Public Const ClassId As String = "9B2CF503-51B9-45D3-9D6F-5A159784BD77"
    Public Const InterfaceId As String = "233EFE83-8C24-45BD-8C72-AD26DAEDC293"
    Public Const EventsId As String = "3D07F512-D19D-4C9C-9C13-AA5CA3CAC69A"
    ''' <summary>
    ''' A Nothing value leaves the ID element out, and an empty string writes an empty element.
    ''' </summary>
    Public Property ID() As String
        Get
            Return Me.idField
        End Get
        Set(ByVal value As String)
            Me.idField = value
        End Set
    End Property

    ''' <summary>
    ''' Typed as xs:anyURI in the XML, but the string is written exactly as assigned with no URI
    ''' parsing here.
    ''' </summary>
    <System.Xml.Serialization.XmlElementAttribute(DataType:="anyURI")> _
    Public Property IDScheme() As String
        Get
            Return Me.iDSchemeField
        End Get
        Set(ByVal value As String)
            Me.iDSchemeField = value
        End Set
    End Property

    Private idField As String

    Private iDSchemeField As String
End Class
