Option Strict Off
Option Explicit On

Imports System
Imports System.Xml.Serialization


Namespace wsEobec4Fx
    
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum DejCiselnikCISELNIK
        
        '''<remarks/>
        ODBOR
        
        '''<remarks/>
        ZPUSOB
        
        '''<remarks/>
        TYP_ZASILKY
        
        '''<remarks/>
        FORMA_ZASILKY
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum DejElektronickeObrazyResponseROWROLE
        
        '''<remarks/>
        main
        
        '''<remarks/>
        enclosure
        
        '''<remarks/>
        summaryinfo
        
        '''<remarks/>
        summarydata
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum NactiDoruceniDSResponseROWVYSLEDEK
        
        '''<remarks/>
        DORUCENO
        
        '''<remarks/>
        FIKCE
        
        '''<remarks/>
        NEPLATNA_DS
        
        '''<remarks/>
        DORUCENO_MIMO_DS
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum NactiDoruceniPostaResponseVYSLEDEK
        
        '''<remarks/>
        DORUCENO
        
        '''<remarks/>
        Vypraveno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Zruýeno")>  _
        Zrueno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Vráceno - jiný důvod (ověřeno)")>  _
        Vrcenojindvodoveno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Vráceno - jiný důvod (neověřeno)")>  _
        Vrcenojindvodneoveno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Vráceno - adresát neznámý")>  _
        Vrcenoadrestneznm
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Vráceno - adresát se odstěhoval bez udání adresy")>  _
        Vrcenoadrestseodsthovalbezudnadresy
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Vráceno - nepřijato")>  _
        Vrcenonepijato
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Vráceno - nevyyádáno")>  _
        Vrcenonevydno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Vráceno - adresa nedostatečná")>  _
        Vrcenoadresanedostaten
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("Dosud nebylo vypraveno")>  _
        Dosudnebylovypraveno
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum NactiDoruceniResponseVYSLEDEK
        
        '''<remarks/>
        DORUCENO
        
        '''<remarks/>
        FIKCE
        
        '''<remarks/>
        NEPLATNA_DS
        
        '''<remarks/>
        DORUCENO_MIMO_DS
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum UlozSouborROLE
        
        '''<remarks/>
        main
        
        '''<remarks/>
        enclosure
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum ZalozVypraveniTYP_OSOBA
        
        '''<remarks/>
        FO
        
        '''<remarks/>
        PO
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.brilarex.cz/NS/WS/SSL")>  _
    Public Enum ZmenDrziteleObjektuTYP_OBJEKTU
        
        '''<remarks/>
        dokument
        
        '''<remarks/>
        spis
    End Enum
    
End Namespace
