' Holds three integer counters from the Prehled-dokumentu response: Radek-od, Radek-do and
' Radku-celkem. Each is a value type with no Specified flag, so all three are always written, and
' any that are missing from a response read back as 0.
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
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0" & ".0.0")> _
Public Class XrgStavprehledu

    ''' <summary>
    ''' Nothing relates the three values: the code checks neither that Radekod is at most Radekdo
    ''' nor that either stays within Radkucelkem.
    ''' </summary>
    Private radekodField As Integer

    Private radekdoField As Integer

    Private radkucelkemField As Integer

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Radek-od")> _
    Public Property Radekod() As Integer
        Get
            Return Me.radekodField
        End Get
        Set
            Me.radekodField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Radek-do")> _
    Public Property Radekdo() As Integer
        Get
            Return Me.radekdoField
        End Get
        Set
            Me.radekdoField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Radku-celkem")> _
    Public Property Radkucelkem() As Integer
        Get
            Return Me.radkucelkemField
        End Get
        Set
            Me.radkucelkemField = value
        End Set
    End Property
End Class

End Namespace
