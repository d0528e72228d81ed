' Names a digest algorithm by URI. The XmlAttribute marking on Algorithm makes the value serialize
' as an attribute of the enclosing element rather than as a child element.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

<ComClass(DigestMethodType.ClassId, DigestMethodType.InterfaceId, DigestMethodType.EventsId), _
 System.SerializableAttribute(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42"), _
 System.Diagnostics.DebuggerStepThroughAttribute(), _
 System.ComponentModel.DesignerCategoryAttribute("code")> _
Public Class DigestMethodType

    ''' <summary>
    ''' These identifiers fix the COM registration of the class, its interface and its events, so
    ''' they must stay unchanged for existing COM clients.
    ''' </summary>
    Public Const ClassId As String = "BA7F1F1D-3DD7-4ded-B5E7-A2E7BEFA0457"
    Public Const InterfaceId As String = "A3A94C56-27F5-4013-9997-CC1D52837524"
    Public Const EventsId As String = "B7C0DF51-C7B1-4459-95F7-EEC0C8B30C34"

    ''' <summary>
    ''' Nothing means no Algorithm attribute is written.
    ''' </summary>
    Private algorithmField As String

    ''' <remarks/>
    <XmlAttribute(DataType:="anyURI")> _
    Public Property Algorithm() As String
        Get
            Return Me.algorithmField
        End Get
        Set(ByVal value As String)
            Me.algorithmField = value
        End Set
    End Property

End Class
