Imports Gordic.Tools.WsClient

Namespace WsSsl.NacistSoubor.Request
    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/nacist-soubor/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgNacistsouborTypvazby

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("elektronicky-obraz")>
        elektronickyobraz

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("elektronicka-priloha")>
        elektronickapriloha
    End Enum
End Namespace
