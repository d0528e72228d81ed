Imports Gordic.Tools.WsClient
Imports Syvafen.Fenix.SpolecneKlient

Namespace WsGin.PridatSoubor.Request

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/pridat-soubor/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPridatsouborTypvazby

        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("elektronicky-obraz")>
        elektronickyobraz
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("elektronicka-priloha")>
        elektronickapriloha
    End Enum

End Namespace
