' Maps the Prehled-dokumentu response for XmlSerializer. Xrg is the root and holds a repeated
' Prehled-dokumentu element list, one Stav-prehledu element and an ixsExt attribute. Each
' XrgPrehleddokumentu row carries identifiers as Idsubjektuintext, flag and state values as enum
' types, and free text, codes and dates as String and Date. Deserialising a response fills these
' objects using the element names given in the attributes, and serialising writes them back out in
' member order. The classes hold no logic, so any check on the values falls to the caller.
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
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0" & ".0.0"), _
 XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0" & ".0.0", IsNullable:=False)> _
Public Class Xrg

    ''' <summary>
    ''' The array is mapped with XmlElement, so each item is its own Prehled-dokumentu element
    ''' directly under the root, with no wrapper element; a Nothing array writes no rows.
    ''' </summary>
    Private prehleddokumentuField() As XrgPrehleddokumentu

    ''' <summary>
    ''' If left Nothing, no Stav-prehledu element is written; after reading a response that has none
    ''' it stays Nothing, so check it before reading its counters.
    ''' </summary>
    Private stavprehleduField As XrgStavprehledu

    ''' <summary>
    ''' Plain string attribute on the root; when it is Nothing the attribute is left out.
    ''' </summary>
    Private ixsExtField As String

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Prehled-dokumentu")> _
    Public Property Prehleddokumentu() As XrgPrehleddokumentu()
        Get
            ' Returns the stored array itself, so changes made to its items through this reference
            ' change this object directly.
            Return Me.prehleddokumentuField
        End Get
        Set
            Me.prehleddokumentuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Stav-prehledu")> _
    Public Property Stavprehledu() As XrgStavprehledu
        Get
            Return Me.stavprehleduField
        End Get
        Set
            Me.stavprehleduField = value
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
 XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0" & ".0.0")> _
Public Class XrgPrehleddokumentu

    ''' <summary>
    ''' Idsubjektuintext here is the class in this same namespace, not the like-named classes under
    ''' PrevzetiDoAgendy or PrevzetiZAgendy. An identifier read here must therefore be copied field
    ''' by field, externi and Value, before it can go into those requests. Like the other reference
    ''' members, it stays Nothing if its element is absent.
    ''' </summary>
    Private iddokumentuField As Idsubjektuintext

    Private idspisuField As Idsubjektuintext

    ''' <summary>
    ''' Enum members without a Specified companion are always written: this one, Priznakcj,
    ''' Stavdistribuce, Stavdokumentu and the four Priznak fields below. An unset row sends the
    ''' enum's zero member, and a response that lacks the element leaves that same zero member, so
    ''' an absent element and a zero value can't be told apart.
    ''' </summary>
    Private priznakspisuField As XrgPrehleddokumentuPriznakspisu

    Private priznakcjField As XrgPrehleddokumentuPriznakcj

    Private idfunkcevlastnikaField As Idsubjektuintext

    ''' <summary>
    ''' Vec and Znacka carry no XmlElement attribute, so their element names are the property names
    ''' themselves, Vec and Znacka, with the same capitalisation.
    ''' </summary>
    Private vecField As String

    Private znackaField As String

    Private stavdistribuceField As XrgPrehleddokumentuStavdistribuce

    Private stavdokumentuField As XrgPrehleddokumentuStavdokumentu

    ''' <summary>
    ''' Mapped to xs:integer but typed String, so the text passes through without being parsed into
    ''' a number. Code that converts it to Integer or Long must handle values outside that type's
    ''' range.
    ''' </summary>
    Private idagendyField As String

    ''' <summary>
    ''' Plain string with no IsNullable, so Nothing is simply omitted. This differs from the
    ''' IsNullable strings from Idspisovehoplanu on, which are written as nil elements.
    ''' </summary>
    Private idtypudokumentuField As String

    Private priznakdoruceniField As XrgPrehleddokumentuPriznakdoruceni

    Private priznakevidencesslField As XrgPrehleddokumentuPriznakevidencessl

    Private priznakfyzexistenceField As XrgPrehleddokumentuPriznakfyzexistence

    Private priznakelobrazuField As XrgPrehleddokumentuPriznakelobrazu

    Private mistovznikuField As String

    ''' <summary>
    ''' DataType date makes XmlSerializer write only year, month and day, dropping any time of day.
    ''' With no Specified flag the element is always written, and if left unset it goes out as the
    ''' Date default of 1 January of year 1.
    ''' </summary>
    Private datumpodaniField As Date

    ''' <summary>
    ''' Has no DataType, so it maps to xs:dateTime and keeps the time of day, unlike Datumpodani. It
    ''' too is always written, and a missing element reads back as the Date default.
    ''' </summary>
    Private datumzmenyField As Date

    ''' <summary>
    ''' Like Idfunkcevlastnika and Idosobyvlastnika, this is an Idsubjektuintext element: its
    ''' externi flag comes from the attribute and the identifier from the element text.
    ''' </summary>
    Private idzmenuprovedlField As Idsubjektuintext

    ''' <summary>
    ''' With IsNullable True, Nothing is written as an empty element marked xsi:nil instead of being
    ''' left out, and an xsi:nil element reads back as Nothing. The same holds for Idspisovehoznaku,
    ''' Vecpodrobne, Veccj, Znackacj and the three Id strings after Stavcj.
    ''' </summary>
    Private idspisovehoplanuField As String

    Private idspisovehoznakuField As String

    Private vecpodrobneField As String

    Private veccjField As String

    Private znackacjField As String

    Private stavcjField As XrgPrehleddokumentuStavcj

    ''' <summary>
    ''' Specified-pattern flag: XmlSerializer writes Stav-cj only while this is True, and sets it
    ''' True when the element is read. Setting Stavcj alone therefore sends nothing, and a False
    ''' flag after reading means the element was absent.
    ''' </summary>
    Private stavcjFieldSpecified As Boolean

    ''' <summary>
    ''' These identifiers are plain strings, not Idsubjektuintext, so unlike Iddokumentu they carry
    ''' no externi attribute.
    ''' </summary>
    Private idinitdokumentuField As String

    Private idvyrizdokumentuField As String

    Private idodesilateleField As String

    Private idosobyvlastnikaField As Idsubjektuintext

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
    <System.Xml.Serialization.XmlElementAttribute("Id-spisu")> _
    Public Property Idspisu() As Idsubjektuintext
        Get
            Return Me.idspisuField
        End Get
        Set
            Me.idspisuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Priznak-spisu")> _
    Public Property Priznakspisu() As XrgPrehleddokumentuPriznakspisu
        Get
            Return Me.priznakspisuField
        End Get
        Set
            Me.priznakspisuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Priznak-cj")> _
    Public Property Priznakcj() As XrgPrehleddokumentuPriznakcj
        Get
            Return Me.priznakcjField
        End Get
        Set
            Me.priznakcjField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-funkce-vlastnika")> _
    Public Property Idfunkcevlastnika() As Idsubjektuintext
        Get
            Return Me.idfunkcevlastnikaField
        End Get
        Set
            Me.idfunkcevlastnikaField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    Public Property Vec() As String
        Get
            Return Me.vecField
        End Get
        Set
            Me.vecField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    Public Property Znacka() As String
        Get
            Return Me.znackaField
        End Get
        Set
            Me.znackaField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Stav-distribuce")> _
    Public Property Stavdistribuce() As XrgPrehleddokumentuStavdistribuce
        Get
            Return Me.stavdistribuceField
        End Get
        Set
            Me.stavdistribuceField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Stav-dokumentu")> _
    Public Property Stavdokumentu() As XrgPrehleddokumentuStavdokumentu
        Get
            Return Me.stavdokumentuField
        End Get
        Set
            Me.stavdokumentuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-agendy", DataType:="integer")> _
    Public Property Idagendy() As String
        Get
            Return Me.idagendyField
        End Get
        Set
            Me.idagendyField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-typu-dokumentu")> _
    Public Property Idtypudokumentu() As String
        Get
            Return Me.idtypudokumentuField
        End Get
        Set
            Me.idtypudokumentuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Priznak-doruceni")> _
    Public Property Priznakdoruceni() As XrgPrehleddokumentuPriznakdoruceni
        Get
            Return Me.priznakdoruceniField
        End Get
        Set
            Me.priznakdoruceniField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Priznak-evidence-ssl")> _
    Public Property Priznakevidencessl() As XrgPrehleddokumentuPriznakevidencessl
        Get
            Return Me.priznakevidencesslField
        End Get
        Set
            Me.priznakevidencesslField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Priznak-fyz-existence")> _
    Public Property Priznakfyzexistence() As XrgPrehleddokumentuPriznakfyzexistence
        Get
            Return Me.priznakfyzexistenceField
        End Get
        Set
            Me.priznakfyzexistenceField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Priznak-el-obrazu")> _
    Public Property Priznakelobrazu() As XrgPrehleddokumentuPriznakelobrazu
        Get
            Return Me.priznakelobrazuField
        End Get
        Set
            Me.priznakelobrazuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Misto-vzniku")> _
    Public Property Mistovzniku() As String
        Get
            Return Me.mistovznikuField
        End Get
        Set
            Me.mistovznikuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Datum-podani", DataType:="date")> _
    Public Property Datumpodani() As Date
        Get
            Return Me.datumpodaniField
        End Get
        Set
            Me.datumpodaniField = value
        End Set
    End Property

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

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-zmenu-provedl")> _
    Public Property Idzmenuprovedl() As Idsubjektuintext
        Get
            Return Me.idzmenuprovedlField
        End Get
        Set
            Me.idzmenuprovedlField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-planu", IsNullable:=True)> _
    Public Property Idspisovehoplanu() As String
        Get
            Return Me.idspisovehoplanuField
        End Get
        Set
            Me.idspisovehoplanuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-znaku", IsNullable:=True)> _
    Public Property Idspisovehoznaku() As String
        Get
            Return Me.idspisovehoznakuField
        End Get
        Set
            Me.idspisovehoznakuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Vec-podrobne", IsNullable:=True)> _
    Public Property Vecpodrobne() As String
        Get
            Return Me.vecpodrobneField
        End Get
        Set
            Me.vecpodrobneField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Vec-cj", IsNullable:=True)> _
    Public Property Veccj() As String
        Get
            Return Me.veccjField
        End Get
        Set
            Me.veccjField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Znacka-cj", IsNullable:=True)> _
    Public Property Znackacj() As String
        Get
            Return Me.znackacjField
        End Get
        Set
            Me.znackacjField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Stav-cj")> _
    Public Property Stavcj() As XrgPrehleddokumentuStavcj
        Get
            Return Me.stavcjField
        End Get
        Set
            Me.stavcjField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlIgnore keeps the flag itself out of the XML. The serializer still pairs it with Stavcj
    ''' through its name, the property name plus Specified, so renaming either property breaks that
    ''' link.
    ''' </summary>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property StavcjSpecified() As Boolean
        Get
            Return Me.stavcjFieldSpecified
        End Get
        Set
            Me.stavcjFieldSpecified = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-init-dokumentu", IsNullable:=True)> _
    Public Property Idinitdokumentu() As String
        Get
            Return Me.idinitdokumentuField
        End Get
        Set
            Me.idinitdokumentuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-vyriz-dokumentu", IsNullable:=True)> _
    Public Property Idvyrizdokumentu() As String
        Get
            Return Me.idvyrizdokumentuField
        End Get
        Set
            Me.idvyrizdokumentuField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-odesilatele", IsNullable:=True)> _
    Public Property Idodesilatele() As String
        Get
            Return Me.idodesilateleField
        End Get
        Set
            Me.idodesilateleField = value
        End Set
    End Property

    '''<summary>
    '''<para>xs:element</para>
    '''</summary>
    <System.Xml.Serialization.XmlElementAttribute("Id-osoby-vlastnika")> _
    Public Property Idosobyvlastnika() As Idsubjektuintext
        Get
            Return Me.idosobyvlastnikaField
        End Get
        Set
            Me.idosobyvlastnikaField = value
        End Set
    End Property
End Class

End Namespace
