' Builds the Prevzeti-z-agendy request. Xrg is the root and wraps one element that holds only the
' Id-dokumentu identifier, given as this namespace's own Idsubjektuintext with its text and
' optional externi flag. The caller sets Iddokumentu, attaches XrgPrevzetizagendy to Xrg and
' serialises Xrg.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsSsl.PrevzetiZAgendy.Request
'''<summary>
'''<para>xs:complexType</para>
'''</summary>
<GeneratedCodeAttribute("xsd", "4.8.4084.0"), _
 SerializableAttribute(), _
 DebuggerStepThroughAttribute(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-z-agendy/request/v_1.0.0.0" & _
    ""), _
 XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-z-agendy/request/v_1.0" & _
    ".0.0", IsNullable:=False)> _
Public Class Xrg

    ''' <summary>
    ''' The root and type namespace strings above are split at different points but join into the
    ''' same string, so the root and its child share one namespace; keep them equal when changing
    ''' either one.
    ''' </summary>
    Private prevzetizagendyField As XrgPrevzetizagendy

    Private ixsExtField As String

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Prevzeti-z-agendy")> _
    Public Property Prevzetizagendy() As XrgPrevzetizagendy
        Get
            Return Me.prevzetizagendyField
        End Get
        Set
            Me.prevzetizagendyField = value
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
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-z-agendy/request/v_1.0.0.0" & _
    "")> _
Public Class XrgPrevzetizagendy

    ''' <summary>
    ''' If left Nothing, the request carries an empty Prevzeti-z-agendy element with no document
    ''' identifier.
    ''' </summary>
    Private iddokumentuField As Idsubjektuintext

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
    ''' False both initially and as DefaultValue, so an identifier marked False is sent without an
    ''' externi attribute, and one read without the attribute comes back False.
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
