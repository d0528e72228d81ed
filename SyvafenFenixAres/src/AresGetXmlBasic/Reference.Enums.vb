Option Strict Off
Option Explicit On

Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AresGetXmlBasic

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXmlFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetXmlFileCompletedEventArgs)

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request_orrg/v_1.0.0", IncludeInSchema:=false)>  _
    Public Enum ItemsChoiceType
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute(":Aktivni")>  _
        Aktivni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute(":Datum_platnosti")>  _
        Datum_platnosti
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute(":ICO")>  _
        ICO
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute(":ID_vety")>  _
        ID_vety
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute(":Klic_ARES")>  _
        Klic_ARES
    End Enum

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum ano_ne
        
        '''<remarks/>
        A
        
        '''<remarks/>
        N
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("1")>  _
        Item1
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("0")>  _
        Item0
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.2")>  _
    Public Enum ares_dotaz_typ
        
        '''<remarks/>
        Standard
        
        '''<remarks/>
        Seznam_Reg
        
        '''<remarks/>
        Vypis_OR
        
        '''<remarks/>
        Vypis_RZP
        
        '''<remarks/>
        Vypis_RES
        
        '''<remarks/>
        Vypis_RZZ
        
        '''<remarks/>
        Basic
        
        '''<remarks/>
        Vypis_CNS
        
        '''<remarks/>
        Vypis_OSS
        
        '''<remarks/>
        Stdadr
        
        '''<remarks/>
        zl
        
        '''<remarks/>
        es
        
        '''<remarks/>
        su
        
        '''<remarks/>
        fo
        
        '''<remarks/>
        ceu
        
        '''<remarks/>
        zm
        
        '''<remarks/>
        szr
        
        '''<remarks/>
        Vypis_OFF
        
        '''<remarks/>
        Vypis_PSH
        
        '''<remarks/>
        Vypis_IR
        
        '''<remarks/>
        Vypis_SKO
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="ares_dotaz_typ", Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum ares_dotaz_typ1
        
        '''<remarks/>
        Standard
        
        '''<remarks/>
        Seznam_Reg
        
        '''<remarks/>
        Vypis_OR
        
        '''<remarks/>
        Vypis_RZP
        
        '''<remarks/>
        Vypis_RES
        
        '''<remarks/>
        Vypis_RZZ
        
        '''<remarks/>
        Basic
        
        '''<remarks/>
        Vypis_CNS
        
        '''<remarks/>
        Vypis_OSS
        
        '''<remarks/>
        Stdadr
        
        '''<remarks/>
        zl
        
        '''<remarks/>
        es
        
        '''<remarks/>
        su
        
        '''<remarks/>
        fo
        
        '''<remarks/>
        ceu
        
        '''<remarks/>
        zm
        
        '''<remarks/>
        szr
        
        '''<remarks/>
        Vypis_OFF
        
        '''<remarks/>
        Vypis_PSH
        
        '''<remarks/>
        Vypis_IR
        
        '''<remarks/>
        Vypis_SKO
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum pf_osoba
        
        '''<remarks/>
        P
        
        '''<remarks/>
        F
        
        '''<remarks/>
        Z
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum stav_subjektu
        
        '''<remarks/>
        Aktivní
        
        '''<remarks/>
        Zaniklý
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum stav_upadce_CEU
        
        '''<remarks/>
        A
        
        '''<remarks/>
        Z
        
        '''<remarks/>
        N
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum tzu_osoba
        
        '''<remarks/>
        T
        
        '''<remarks/>
        Z
        
        '''<remarks/>
        U
        
        '''<remarks/>
        E
        
        '''<remarks/>
        Tuzemská
        
        '''<remarks/>
        Zahraniční
        
        '''<remarks/>
        Uprchlík
        
        '''<remarks/>
        Evropská
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.2")>  _
    Public Enum vystup_format
        
        '''<remarks/>
        XML
        
        '''<remarks/>
        HTML
        
        '''<remarks/>
        XHTML
        
        '''<remarks/>
        TEXT
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="vystup_format", Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum vystup_format1
        
        '''<remarks/>
        XML
        
        '''<remarks/>
        HTML
        
        '''<remarks/>
        XHTML
        
        '''<remarks/>
        TEXT
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum xslt_ks
        
        '''<remarks/>
        klient
        
        '''<remarks/>
        server
        
        '''<remarks/>
        savexml
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    Public Enum zdroj_type
        
        '''<remarks/>
        ARES
        
        '''<remarks/>
        [OR]
        
        '''<remarks/>
        RES
        
        '''<remarks/>
        RZP
        
        '''<remarks/>
        RŽP
        
        '''<remarks/>
        RZZ
        
        '''<remarks/>
        DPH
        
        '''<remarks/>
        SD
        
        '''<remarks/>
        SCP
        
        '''<remarks/>
        CEU
        
        '''<remarks/>
        CEDR
        
        '''<remarks/>
        RARIS
        
        '''<remarks/>
        RCNS
        
        '''<remarks/>
        PSH
        
        '''<remarks/>
        OSS
        
        '''<remarks/>
        SZR
        
        '''<remarks/>
        IR
        
        '''<remarks/>
        SKO
        
        '''<remarks/>
        EZP
    End Enum

End Namespace
