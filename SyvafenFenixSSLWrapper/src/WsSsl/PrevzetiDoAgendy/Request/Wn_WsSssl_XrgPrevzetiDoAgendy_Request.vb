' Builds the Prevzeti-do-agendy request. The root Xrg wraps one Prevzeti-do-agendy element, which
' names the document through an Idsubjektuintext and carries a Short option, Vcetne-obsahu-spisu.
' Callers fill XrgPrevzetidoagendy, attach it to Xrg and pass Xrg to XmlSerializer, which writes
' the elements and the ixsExt attribute according to these mappings. Idsubjektuintext is declared
' here again as its own class, separate from the like-named classes in the other message
' namespaces.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsSsl.PrevzetiDoAgendy.Request
'''<summary>
'''<para>xs:complexType</para>
'''</summary>
<GeneratedCodeAttribute("xsd", "4.8.4084.0"), _
 SerializableAttribute(), _
 DebuggerStepThroughAttribute(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-do-agendy/request/v_1.0.0." & _
    "0"), _
 XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-do-agendy/request/v_1.0.0." & _
    "0", IsNullable:=False)> _
Public Class Xrg

    ''' <summary>
    ''' If left Nothing, the request goes out with no Prevzeti-do-agendy element at all.
    ''' </summary>
    Private prevzetidoagendyField As XrgPrevzetidoagendy

    Private ixsExtField As String

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Prevzeti-do-agendy")> _
    Public Property Prevzetidoagendy() As XrgPrevzetidoagendy
        Get
            Return Me.prevzetidoagendyField
        End Get
        Set
            Me.prevzetidoagendyField = value
        End Set
    End Property

    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ixsExt() As String
        Get
            Return Me.ixsExtField
        End Get
        Set
            Me.ixsExtField = value
        End Set
    End Property
End Class

'''<summary>
'''<para>xs:complexType</para>
'''</summary>
<GeneratedCodeAttribute("xsd", "4.8.4084.0"), _
 SerializableAttribute(), _
 DebuggerStepThroughAttribute(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-do-agendy/request/v_1.0.0." & _
    "0")> _
Public Class XrgPrevzetidoagendy

    ''' <summary>
    ''' Must be set before serialising; otherwise the Id-dokumentu element is not sent.
    ''' </summary>
    Private iddokumentuField As Idsubjektuintext

    ''' <summary>
    ''' Starts at 0 to match DefaultValue 0, so a value of 0 is not written at all and the service
    ''' sees no element. Any other value, such as 1, is written as the element with text 1.
    ''' </summary>
    Private vcetneobsahuspisuField As Short = 0

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")> _
    Public Property Iddokumentu() As Idsubjektuintext
        Get
            Return Me.iddokumentuField
        End Get
        Set
            Me.iddokumentuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Vcetne-obsahu-spisu"), _
     System.ComponentModel.DefaultValueAttribute(GetType(Short), "0")> _
    Public Property Vcetneobsahuspisu() As Short
        Get
            Return Me.vcetneobsahuspisuField
        End Get
        Set
            Me.vcetneobsahuspisuField = value
        End Set
    End Property
End Class

'''<summary>
'''<para>xs:complexType</para>
'''</summary>
<GeneratedCodeAttribute("xsd", "4.8.4084.0"), _
 SerializableAttribute(), _
 DebuggerStepThroughAttribute(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", _
 [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0" & _
    ".0.0")> _
Public Class Idsubjektuintext

    ''' <summary>
    ''' The same pairing of False initialiser and DefaultValue as elsewhere: True is written as an
    ''' externi attribute with value true, and False is left out.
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

    <XmlTextAttribute()> _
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
