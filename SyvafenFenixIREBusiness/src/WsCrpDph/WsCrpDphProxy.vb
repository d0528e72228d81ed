Imports System
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsCrpDph
#Disable Warning BC42105 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
#Disable Warning BC42106 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
#Disable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]
#Disable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Enum NespolehlivyPlatceType
        
        '''<remarks/>
        NE
        
        '''<remarks/>
        ANO
        
        '''<remarks/>
        NENALEZEN
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Enum BezVypisuUctuType
        
        '''<remarks/>
        ANO
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub getStatusNespolehlivyPlatceCompletedEventHandler(ByVal sender As Object, ByVal e As getStatusNespolehlivyPlatceCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")>  _
    Public Delegate Sub getSeznamNespolehlivyPlatceCompletedEventHandler(ByVal sender As Object, ByVal e As getSeznamNespolehlivyPlatceCompletedEventArgs)
End Namespace

#Enable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]
#Enable Warning BC42016 ' Implicitní konverze z [Datová část] na [Datová část]
#Enable Warning BC42106 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
#Enable Warning BC42105 ' Funkce nevrací žádnou hodnotu u všech cest se výkonem
