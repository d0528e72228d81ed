Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization
Imports Syvafen.Fenix.IRE.Business.WsIsir

Namespace WsIsir2
#Disable Warning BC42105 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
#Disable Warning BC42106 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
#Disable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]
#Disable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://isirws.cca.cz/types/")> _
    Public Enum kodChybyType

        '''<remarks/>
        WS1

        '''<remarks/>
        WS2

        '''<remarks/>
        WS3

        '''<remarks/>
        WS4

        '''<remarks/>
        SQL1

        '''<remarks/>
        SERVER1
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"), _
     System.SerializableAttribute(), _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://isirws.cca.cz/types/")> _
    Public Enum priznakType

        '''<remarks/>
        T

        '''<remarks/>
        F
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")> _
    Public Delegate Sub getIsirWsCuzkDataCompletedEventHandler(ByVal sender As Object, ByVal e As getIsirWsCuzkDataCompletedEventArgs)

End Namespace
#Enable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]
#Enable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]
#Enable Warning BC42106 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
#Enable Warning BC42105 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
