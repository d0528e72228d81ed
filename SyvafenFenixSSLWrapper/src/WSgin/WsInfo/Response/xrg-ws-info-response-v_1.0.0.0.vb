' Maps the response to a WsInfo request for XmlSerializer. The root Xrg holds an ixsExt attribute
' and one Ws-info child, XrgWsinfo, whose members are mostly nullable strings. Five of them
' declare DataType integer while staying String, so their text is kept as received rather than
' turned into a number. The Typ-db-stroje value, the Cas timestamp and the Demo-db flag each carry
' a Specified companion that records whether the element was present.
Option Strict Off
Option Explicit On

Imports System.Xml.Serialization

Namespace WsGin.WsInfo.Response
    
    ''' <summary>
    ''' The response root: AnonymousType with XmlRoot makes Xrg the top-level element, and
    ''' IsNullable False keeps xsi:nil off it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ws-info/response/v_1.0.0.0"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ws-info/response/v_1.0.0.0", IsNullable:=false)>  _
    Public Class Xrg
        
        Private wsinfoField As XrgWsinfo
        
        Private ixsExtField As String
        
        <System.Xml.Serialization.XmlElementAttribute("Ws-info")>  _
        Public Property Wsinfo() As XrgWsinfo
            Get
                Return Me.wsinfoField
            End Get
            Set
                Me.wsinfoField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written as an attribute on the root; left out when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ixsExt() As String
            Get
                Return Me.ixsExtField
            End Get
            Set
                Me.ixsExtField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ws-info/response/v_1.0.0.0")>  _
    Public Class XrgWsinfo
        
        ''' <summary>
        ''' Backing fields. The three members that are not strings, Typdbstroje, Cas and Demodb, are
        ''' the ones paired with ...FieldSpecified flags.
        ''' </summary>
        Private revizeField As String
        
        Private dbprofilField As String
        
        Private dbserverField As String
        
        Private typdbstrojeField As XrgWsinfoTypdbstroje
        
        Private typdbstrojeFieldSpecified As Boolean
        
        Private loginField As String
        
        Private idexternihosystemuField As String
        
        Private logporcisloField As String
        
        Private idspisovehouzluField As String
        
        Private idfunkceField As String
        
        Private idreferentaField As String
        
        Private idinstanceField As String
        
        Private idorganizacnijednotkyField As String
        
        Private idzmenuprovedlField As String
        
        Private licencedbField As String
        
        Private verzedbField As String
        
        Private subverzedbField As String
        
        Private typagendyField As String
        
        Private typinstalaceField As String
        
        Private casField As Global.System.Nullable(Of Date)
        
        Private casFieldSpecified As Boolean
        
        Private demodbField As Global.System.Nullable(Of Boolean)
        
        Private demodbFieldSpecified As Boolean
        
        Private sslsdencjField As String
        
        Private sslsdenspzField As String
        
        ''' <summary>
        ''' IsNullable with no name, so the element is called Revize and a Nothing value goes out as
        ''' xsi:nil. On read, both xsi:nil and an absent element leave Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Revize() As String
            Get
                Return Me.revizeField
            End Get
            Set
                Me.revizeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Db-profil", IsNullable:=true)>  _
        Public Property Dbprofil() As String
            Get
                Return Me.dbprofilField
            End Get
            Set
                Me.dbprofilField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Db-server", IsNullable:=true)>  _
        Public Property Dbserver() As String
            Get
                Return Me.dbserverField
            End Get
            Set
                Me.dbserverField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typ-db-stroje is written only when TypdbstrojeSpecified is True. On read, a False flag
        ''' means the element was missing and the value is only the type default.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Typ-db-stroje")>  _
        Public Property Typdbstroje() As XrgWsinfoTypdbstroje
            Get
                Return Me.typdbstrojeField
            End Get
            Set
                Me.typdbstrojeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property TypdbstrojeSpecified() As Boolean
            Get
                Return Me.typdbstrojeFieldSpecified
            End Get
            Set
                Me.typdbstrojeFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Login keeps its property name as the element name and, being nullable, is written as
        ''' xsi:nil when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Login() As String
            Get
                Return Me.loginField
            End Get
            Set
                Me.loginField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The Id-... members are nullable strings whose XML names carry hyphens that the VB
        ''' identifiers drop. The name string in each attribute is what must match the incoming XML.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-externiho-systemu", IsNullable:=true)>  _
        Public Property Idexternihosystemu() As String
            Get
                Return Me.idexternihosystemuField
            End Get
            Set
                Me.idexternihosystemuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType integer on a String: the XML type is integer, but the value is kept as text.
        ''' Nothing here converts it to a numeric type or limits its size, so callers that need a
        ''' number must parse it themselves.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Log-por-cislo", DataType:="integer", IsNullable:=true)>  _
        Public Property Logporcislo() As String
            Get
                Return Me.logporcisloField
            End Get
            Set
                Me.logporcisloField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-uzlu", IsNullable:=true)>  _
        Public Property Idspisovehouzlu() As String
            Get
                Return Me.idspisovehouzluField
            End Get
            Set
                Me.idspisovehouzluField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-funkce", IsNullable:=true)>  _
        Public Property Idfunkce() As String
            Get
                Return Me.idfunkceField
            End Get
            Set
                Me.idfunkceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-referenta", IsNullable:=true)>  _
        Public Property Idreferenta() As String
            Get
                Return Me.idreferentaField
            End Get
            Set
                Me.idreferentaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-instance", IsNullable:=true)>  _
        Public Property Idinstance() As String
            Get
                Return Me.idinstanceField
            End Get
            Set
                Me.idinstanceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-organizacni-jednotky", IsNullable:=true)>  _
        Public Property Idorganizacnijednotky() As String
            Get
                Return Me.idorganizacnijednotkyField
            End Get
            Set
                Me.idorganizacnijednotkyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-zmenu-provedl", IsNullable:=true)>  _
        Public Property Idzmenuprovedl() As String
            Get
                Return Me.idzmenuprovedlField
            End Get
            Set
                Me.idzmenuprovedlField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Licence-db", IsNullable:=true)>  _
        Public Property Licencedb() As String
            Get
                Return Me.licencedbField
            End Get
            Set
                Me.licencedbField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Verze-db, Subverze-db, Typ-agendy and Typ-instalace follow the same integer-as-String
        ''' rule as Log-por-cislo.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Verze-db", DataType:="integer", IsNullable:=true)>  _
        Public Property Verzedb() As String
            Get
                Return Me.verzedbField
            End Get
            Set
                Me.verzedbField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Subverze-db", DataType:="integer", IsNullable:=true)>  _
        Public Property Subverzedb() As String
            Get
                Return Me.subverzedbField
            End Get
            Set
                Me.subverzedbField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Typ-agendy", DataType:="integer", IsNullable:=true)>  _
        Public Property Typagendy() As String
            Get
                Return Me.typagendyField
            End Get
            Set
                Me.typagendyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Typ-instalace", DataType:="integer", IsNullable:=true)>  _
        Public Property Typinstalace() As String
            Get
                Return Me.typinstalaceField
            End Get
            Set
                Me.typinstalaceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Cas is a nullable dateTime with a flag. Flag False means the element was absent, flag
        ''' True with Nothing means xsi:nil, and a value keeps its time of day because no date-only
        ''' DataType is set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Cas() As Global.System.Nullable(Of Date)
            Get
                Return Me.casField
            End Get
            Set
                Me.casField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Raised on read whenever Cas is present, including as xsi:nil. Set it to True before
        ''' serializing if Cas should be sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CasSpecified() As Boolean
            Get
                Return Me.casFieldSpecified
            End Get
            Set
                Me.casFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Demo-db carries True, False or Nothing in the value and presence in DemodbSpecified. An
        ''' absent element and an xsi:nil one both give Nothing but differ in the flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Demo-db", IsNullable:=true)>  _
        Public Property Demodb() As Global.System.Nullable(Of Boolean)
            Get
                Return Me.demodbField
            End Get
            Set
                Me.demodbField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Read this together with Demodb, since treating Nothing as False would hide an absent or
        ''' nil Demo-db element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DemodbSpecified() As Boolean
            Get
                Return Me.demodbFieldSpecified
            End Get
            Set
                Me.demodbFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Sslsden-cj and Sslsden-spz are nullable strings like the rest: Nothing is written as
        ''' xsi:nil, and an empty string as an empty element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Sslsden-cj", IsNullable:=true)>  _
        Public Property Sslsdencj() As String
            Get
                Return Me.sslsdencjField
            End Get
            Set
                Me.sslsdencjField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Sslsden-spz", IsNullable:=true)>  _
        Public Property Sslsdenspz() As String
            Get
                Return Me.sslsdenspzField
            End Get
            Set
                Me.sslsdenspzField = value
            End Set
        End Property
    End Class
    
End Namespace
