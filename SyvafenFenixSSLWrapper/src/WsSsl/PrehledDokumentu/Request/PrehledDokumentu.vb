Namespace WsSsl.PrehledDokumentu.Request
    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakcj

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("neni-cj")>
        nenicj

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("iniciacni-k-cj")>
        iniciacnikcj

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vyrizujici-k-cj")>
        vyrizujicikcj
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakspisu

        ''' <remarks/>
        pisemnost

        ''' <remarks/>
        spis

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("pisemnost-ve-spisu")>
        pisemnostvespisu

        ''' <remarks/>
        neurceno
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuStavdokumentu

        ''' <remarks/>
        podano

        ''' <remarks/>
        nevyrizen

        ''' <remarks/>
        vyrizen

        ''' <remarks/>
        uzavren

        ''' <remarks/>
        ulozen

        ''' <remarks/>
        vypraven

        ''' <remarks/>
        stornovan

        ''' <remarks/>
        ztracen

        ''' <remarks/>
        zastaven

        ''' <remarks/>
        priorovan

        ''' <remarks/>
        archivovano

        ''' <remarks/>
        skartovano
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgRizeniprehleduPriznakgenerovani

        ''' <remarks/>
        generovat

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("pouzit-existujici")>
        pouzitexistujici
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgRizeniprehleduPriznakzachovani

        ''' <remarks/>
        zachovat

        ''' <remarks/>
        nezachovavat
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/request/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgRizeniprehleduRozsahprehledu

        ''' <remarks/>
        standardni

        ''' <remarks/>
        rozsireny

        ''' <remarks/>
        stavovy
    End Enum
End Namespace

Namespace WsSsl.PrehledDokumentu.Response
    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakcj

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("neni-cj")>
        nenicj

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("iniciacni-k-cj")>
        iniciacnikcj

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vyrizujici-k-cj")>
        vyrizujicikcj
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakdoruceni

        ''' <remarks/>
        doruceny

        ''' <remarks/>
        interni
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakelobrazu

        ''' <remarks/>
        existuje

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("existuje-neaut-konv")>
        existujeneautkonv

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("hybridni-spis")>
        hybridnispis

        ''' <remarks/>
        neexistuje
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakevidencessl

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ssl-evidovan")>
        sslevidovan

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ssl-neevidovan")>
        sslneevidovan
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakfyzexistence

        ''' <remarks/>
        existuje

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("existuje-neaut-konv")>
        existujeneautkonv

        ''' <remarks/>
        neexistuje
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuPriznakspisu

        ''' <remarks/>
        pisemnost

        ''' <remarks/>
        spis

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("pisemnost-ve-spisu")>
        pisemnostvespisu
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuStavcj

        ''' <remarks/>
        nevyrizeno

        ''' <remarks/>
        vyrizeno

        ''' <remarks/>
        uzavreno

        ''' <remarks/>
        stornovano

        ''' <remarks/>
        ztraceno

        ''' <remarks/>
        preevidovano

        ''' <remarks/>
        predano_do_agendy
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuStavdistribuce

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("neni-v-distribuci")>
        nenivdistribuci

        ''' <remarks/>
        pridelen

        ''' <remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("na-ceste")>
        naceste

        ''' <remarks/>
        predan
    End Enum

    ''' <remarks/>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/prehled-dokumentu/response/v_1.0.0.0"),
     System.SerializableAttribute(),
     System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")>
    Public Enum XrgPrehleddokumentuStavdokumentu

        ''' <remarks/>
        podano

        ''' <remarks/>
        nevyrizen

        ''' <remarks/>
        vyrizen

        ''' <remarks/>
        uzavren

        ''' <remarks/>
        ulozen

        ''' <remarks/>
        vypraven

        ''' <remarks/>
        stornovan

        ''' <remarks/>
        ztracen

        ''' <remarks/>
        zastaven

        ''' <remarks/>
        priorovan

        ''' <remarks/>
        archivovano

        ''' <remarks/>
        skartovano
    End Enum
End Namespace
