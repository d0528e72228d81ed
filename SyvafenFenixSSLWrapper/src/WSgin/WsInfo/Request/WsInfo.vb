Imports Gordic.Tools.WsClient
Imports Syvafen.Fenix.SpolecneKlient

Namespace WsGin.WsInfo.Request
    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ws-info/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgWsinfoTyppozadavku

        ''' <remarks/>
        kompletni

        ''' <remarks/>
        zkraceny
    End Enum

End Namespace

Namespace WsGin.WsInfo.Response
    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ws-info/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgWsinfoTypdbstroje

        ''' <remarks/>
        Oracle

        ''' <remarks/>
        Informix

        ''' <remarks/>
        MSSQL
    End Enum
End Namespace
