' Receives the Prevzeti-do-agendy response. XmlSerializer reads the root Xrg, its ixsExt attribute
' and one nested element whose only content is a Datum-zmeny timestamp. The root and nested types
' share one namespace built from two joined string pieces, so the pieces must join to exactly the
' namespace the service sends.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsSsl.PrevzetiDoAgendy.Response
'''<summary>
'''<para>xs:complexType</para>
'''</summary>
<GeneratedCodeAttribute("xsd", "4.8.4084.0"), _
 SerializableAttribute(), _
 DebuggerStepThroughAttribute(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-do-agendy/response/v_1.0.0." & _
    "0"), _
 XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-do-agendy/response/v_1.0.0." & _
    "0", IsNullable:=False)> _
Public Class Xrg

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
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-do-agendy/response/v_1.0.0." & _
    "0")> _
Public Class XrgPrevzetidoagendy

    ''' <summary>
    ''' Has no DataType, so it is read as xs:dateTime with its time of day. If the element is
    ''' missing, it stays at the Date default of 1 January of year 1, which can't be told apart from
    ''' that value actually being sent.
    ''' </summary>
    Private datumzmenyField As Date

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny")> _
    Public Property Datumzmeny() As Date
        Get
            Return Me.datumzmenyField
        End Get
        Set
            Me.datumzmenyField = value
        End Set
    End Property
End Class

End Namespace
