' Carries the digest algorithm for a supplement as a single Algorithm attribute, so it serializes
' as an element with no content and only that attribute. SupplementType refers to this class
' through its DigestMethod property.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"),  _
 System.SerializableAttribute(),  _
 System.Diagnostics.DebuggerStepThroughAttribute(),  _
 System.ComponentModel.DesignerCategoryAttribute("code"),  _
 Microsoft.VisualBasic.ComClassAttribute("58CF9E07-4DF1-448A-9989-8AF2F79F5857", "6FD823BF-A3F6-4348-AC5F-83710C2AC21A", "00AE9FD7-A05B-43D6-91B6-11657201A161")>  _
Public Class DigestMethodType
    Public Const ClassId As String = "58CF9E07-4DF1-448A-9989-8AF2F79F5857"
    Public Const InterfaceId As String = "6FD823BF-A3F6-4348-AC5F-83710C2AC21A"
    Public Const EventsId As String = "00AE9FD7-A05B-43D6-91B6-11657201A161"

    Private algorithmField As String

    ''' <summary>
    ''' Emitted as an attribute typed xs:anyURI, and the string is not checked as a URI. Nothing
    ''' omits the attribute.
    ''' </summary>
    <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")> _
    Public Property Algorithm() As String
        Get
            Return Me.algorithmField
        End Get
        Set(ByVal value As String)
            Me.algorithmField = value
        End Set
    End Property

End Class
