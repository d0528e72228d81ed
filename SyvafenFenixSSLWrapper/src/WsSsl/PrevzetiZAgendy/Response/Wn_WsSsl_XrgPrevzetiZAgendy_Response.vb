' Receives the Prevzeti-z-agendy response, which XmlSerializer maps onto the root Xrg, its ixsExt
' attribute and one nested element holding only a Datum-zmeny timestamp. It has the same shape as
' the Prevzeti-do-agendy response, but its types are separate classes in a different namespace.
Imports System.CodeDom.Compiler
Imports System.ComponentModel
Imports System.Xml.Serialization

Namespace WsSsl.PrevzetiZAgendy.Response
'''<summary>
'''<para>xs:complexType</para>
'''</summary>
<GeneratedCodeAttribute("xsd", "4.8.4084.0"), _
 SerializableAttribute(), _
 DebuggerStepThroughAttribute(), _
 DesignerCategoryAttribute("code"), _
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-z-agendy/response/v_1.0.0.0" & _
    ""), _
 XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-z-agendy/response/v_1.0" & _
    ".0.0", IsNullable:=False)> _
Public Class Xrg

    ''' <summary>
    ''' As in the request, the type and root namespace strings join to the same value, so the nested
    ''' element is read in the root's namespace.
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
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prevzeti-z-agendy/response/v_1.0.0.0" & _
    "")> _
Public Class XrgPrevzetizagendy

    ''' <summary>
    ''' Read as xs:dateTime, time included. It stays at the Date default of year 1 when the response
    ''' omits the element.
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
