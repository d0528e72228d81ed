' Holds one identifier as element text plus an optional externi Boolean attribute, which
' XmlSerializer maps to the shared Id-subjektu-int-ext schema type used by the identifier fields
' of the document-overview response.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsSsl.PrehledDokumentu.Response
'''<summary>
'''<para>xs:complexType</para>
'''</summary>
<GeneratedCodeAttribute("xsd", "4.8.4084.0"), _
 SerializableAttribute(), _
 DebuggerStepThroughAttribute(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", _
 [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0" & ".0.0")> _
Public Class Idsubjektuintext

    ''' <summary>
    ''' Starts False to match DefaultValue(False), so an element without the externi attribute reads
    ''' back as False, and a False value is never written out.
    ''' </summary>
    Private externiField As Boolean = False

    Private valueField As String

    '''<summary>
    '''<para>xs:attribute</para>
    '''</summary>
    <System.Xml.Serialization.XmlAttributeAttribute(), _
     System.ComponentModel.DefaultValueAttribute(False)> _
    Public Property externi() As Boolean
        Get
            Return Me.externiField
        End Get
        Set
            Me.externiField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlTextAttribute()> _
    Public Property Value() As String
        Get
            Return Me.valueField
        End Get
        Set
            Me.valueField = value
        End Set
    End Property
End Class

End Namespace
