Namespace WsGin.DetailDokumentu.Response
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0" &  _
        ".0.0")>  _
    Public Enum XrgCjdokumentuStavcj
        
        '''<remarks/>
        nevyrizeno
        
        '''<remarks/>
        vyrizeno
        
        '''<remarks/>
        uzavreno
        
        '''<remarks/>
        stornovano
        
        '''<remarks/>
        ztraceno
        
        '''<remarks/>
        preevidovano
        
        '''<remarks/>
        predano_do_agendy
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0" &  _
        ".0.0")>  _
    Public Enum XrgDoruceniDruhzachazeni
        
        '''<remarks/>
        neurceno
        
        '''<remarks/>
        obycejna
        
        '''<remarks/>
        doporucena
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("dorucenka (hneda)")>  _
        dorucenkahneda
        
        '''<remarks/>
        dodejka
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("do vl. rukou (cervena)")>  _
        dovlrukoucervena
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("do vl. r. a zastup (modra)")>  _
        dovlrazastupmodra
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("uredni psani - I (zelena-typ I)")>  _
        urednipsaniIzelenatypI
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("uredni psani - II (zelena-typ II)")>  _
        urednipsaniIIzelenatypII
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("uredni psani - III (zelena-typ III)")>  _
        urednipsaniIIIzelenatypIII
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgDoruceniDruhzasilky
        
        '''<remarks/>
        neurceno
        
        '''<remarks/>
        dopis
        
        '''<remarks/>
        dopisnice
        
        '''<remarks/>
        balik
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("standardni balik do zahranici")>  _
        standardnibalikdozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("cenne psani")>  _
        cennepsani
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("cenne psani do zahranici")>  _
        cennepsanidozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("cenny balik")>  _
        cennybalik
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("cenny balik do zahranici")>  _
        cennybalikdozahranici
        
        '''<remarks/>
        psani
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("doporucena zasilka")>  _
        doporucenazasilka
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("obycejna zasilka do zahranici")>  _
        obycejnazasilkadozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("doporucena zasilka do zahranici")>  _
        doporucenazasilkadozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("slepecka zasilka")>  _
        slepeckazasilka
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("doporucena slepecka zasilka")>  _
        doporucenaslepeckazasilka
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("obycejna slepecka zasilka do zahranici")>  _
        obycejnaslepeckazasilkadozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("doporucena slepecka zasilka do zahranici")>  _
        doporucenaslepeckazasilkadozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("psani standard")>  _
        psanistandard
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("doporucena zasilka - standard")>  _
        doporucenazasilkastandard
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("obchodni psani")>  _
        obchodnipsani
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("obchodni psani do zahranici")>  _
        obchodnipsanidozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("obchodni balik")>  _
        obchodnibalik
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("obchodni balik do zahranici")>  _
        obchodnibalikdozahranici
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("doporuceny balicek")>  _
        doporucenybalicek
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ems-vnitrostatni")>  _
        emsvnitrostatni
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgDoruceniZpusobdoruceni
        
        '''<remarks/>
        neurceno
        
        '''<remarks/>
        posta
        
        '''<remarks/>
        osobne
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("verejna vyhlaska")>  _
        verejnavyhlaska
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("detasovana posta")>  _
        detasovanaposta
        
        '''<remarks/>
        kuryr
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("dorucovaci sluzba")>  _
        dorucovacisluzba
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("elektronicka posta")>  _
        elektronickaposta
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("e-mail - jiny system")>  _
        emailjinysystem
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("e-vypravna")>  _
        evypravna
        
        '''<remarks/>
        fax
        
        '''<remarks/>
        digitalni_002
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("dalnopis/telegram")>  _
        dalnopistelegram
        
        '''<remarks/>
        telefon
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ustne do protokolu")>  _
        ustnedoprotokolu
        
        '''<remarks/>
        ds
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ds e-vypravna")>  _
        dsevypravna
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ds - jiny system")>  _
        dsjinysystem
        
        '''<remarks/>
        gex
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("gex e-vypravna")>  _
        gexevypravna
        
        '''<remarks/>
        ofic_hp_e_vypravna
        
        '''<remarks/>
        hp_e_vypravna
        
        '''<remarks/>
        hp_jiny_system
        
        '''<remarks/>
        hp_isds_e_vypravna
        
        '''<remarks/>
        zp_e_vypravna
        
        '''<remarks/>
        ude_ginis
        
        '''<remarks/>
        ude_jiny_system
        
        '''<remarks/>
        interni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("e-klep_j_s")>  _
        eklep_j_s
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("tender-arena_j_s")>  _
        tenderarena_j_s
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ePodatelna-nosic")>  _
        ePodatelnanosic
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ePodatelna-mail")>  _
        ePodatelnamail
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ePodatelna-web")>  _
        ePodatelnaweb
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("e-dokument")>  _
        edokument
        
        '''<remarks/>
        REP
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("info-kanal")>  _
        infokanal
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ePodatelna-portal")>  _
        ePodatelnaportal
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ePodatelna-ciziportal")>  _
        ePodatelnaciziportal
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgPrilohydokumentuPriznakelobrazu
        
        '''<remarks/>
        existuje
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("existuje-neaut-konv")>  _
        existujeneautkonv
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("hybridni-spis")>  _
        hybridnispis
        
        '''<remarks/>
        neexistuje
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgSouvisejicidokumentyTypvazby
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("primarni vazba")>  _
        primarnivazba
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("sekundarni vazba")>  _
        sekundarnivazba
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vazba v ramci CJ")>  _
        vazbavramciCJ
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("spolecny spis")>  _
        spolecnyspis
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("faze rizeni STU")>  _
        fazerizeniSTU
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("interni uradovani SSL")>  _
        interniuradovaniSSL
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("stejnopis pro odeslani")>  _
        stejnopisproodeslani
        
        '''<remarks/>
        duplikat
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("souvisejici-usneseni")>  _
        souvisejiciusneseni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("pripad-prestupkoveho-rizeni")>  _
        pripadprestupkovehorizeni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("udalost-prestupkoveho-rizeni")>  _
        udalostprestupkovehorizeni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("souvisejici-ukol")>  _
        souvisejiciukol
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("autorizovana-konverze-do-dokumentu-obsazeneho-v-DZ")>  _
        autorizovanakonverzedodokumentuobsazenehovDZ
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("autorizovana-konverze-do-dokumentu-v-list-podobe")>  _
        autorizovanakonverzedodokumentuvlistpodobe
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overovaci-dolozka-autor-konverze-do-DZ")>  _
        overovacidolozkaautorkonverzedoDZ
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overovaci-dolozka-autor-konverze-do-listiny")>  _
        overovacidolozkaautorkonverzedolistiny
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overovaci-dolozka-prevodu-do-analog")>  _
        overovacidolozkaprevodudoanalog
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overovaci-dolozka-prevodu-do-digital")>  _
        overovacidolozkaprevodudodigital
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overovaci-dolozka-zmeny-datoveho-formatu")>  _
        overovacidolozkazmenydatovehoformatu
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("prevod-dokumentu-do-analogove-podoby")>  _
        prevoddokumentudoanalogovepodoby
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("prevod-dokumentu-do-digitalni-podoby")>  _
        prevoddokumentudodigitalnipodoby
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vazba financni kontroly")>  _
        vazbafinancnikontroly
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vazba-ke-zverejneni")>  _
        vazbakezverejneni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("podklady-provymahani")>  _
        podkladyprovymahani
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgSpisovnaStavulozeni
        
        '''<remarks/>
        neulozeno
        
        '''<remarks/>
        ulozeno
        
        '''<remarks/>
        prevadeno
        
        '''<remarks/>
        ztraceno
        
        '''<remarks/>
        archivovano
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("pripraveno-pro-mmr-skartaci")>  _
        pripravenoprommrskartaci
        
        '''<remarks/>
        skartovano
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("mimoradne-archivovano")>  _
        mimoradnearchivovano
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("mimoradne-skartovano")>  _
        mimoradneskartovano
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vlozeno-do-baliku")>  _
        vlozenodobaliku
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vlozeno-do-baliku-neev-dok")>  _
        vlozenodobalikuneevdok
        
        '''<remarks/>
        pripraveno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("prideleno-do-spisovny")>  _
        pridelenodospisovny
        
        '''<remarks/>
        delimitovano
        
        '''<remarks/>
        stornovano
        
        '''<remarks/>
        zruseno
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgSsldokumentPristup
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ke zverejneni")>  _
        kezverejneni
        
        '''<remarks/>
        bezny
        
        '''<remarks/>
        neverejny
        
        '''<remarks/>
        rizeny
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgSslobsahspisAktivita
        
        '''<remarks/>
        aktivni
        
        '''<remarks/>
        pripraven
        
        '''<remarks/>
        neaktivni
        
        '''<remarks/>
        navrh
        
        '''<remarks/>
        zrusen
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgSslobsahspisVztahkespisu
        
        '''<remarks/>
        iniciacni
        
        '''<remarks/>
        bezny
        
        '''<remarks/>
        vyrizujici
        
        '''<remarks/>
        priorovany
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("iniciacni-vyrizujici")>  _
        iniciacnivyrizujici
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentPriznakcj
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("neni-cj")>  _
        nenicj
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("iniciacni-k-cj")>  _
        iniciacnikcj
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vyrizujici-k-cj")>  _
        vyrizujicikcj
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentPriznakdoruceni
        
        '''<remarks/>
        doruceny
        
        '''<remarks/>
        interni
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentPriznakelobrazu
        
        '''<remarks/>
        existuje
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("existuje-neaut-konv")>  _
        existujeneautkonv
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("hybridni-spis")>  _
        hybridnispis
        
        '''<remarks/>
        neexistuje
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentPriznakevidencessl
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ssl-evidovan")>  _
        sslevidovan
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("ssl-neevidovan")>  _
        sslneevidovan
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentPriznakfyzexistence
        
        '''<remarks/>
        existuje
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("existuje-neaut-konv")>  _
        existujeneautkonv
        
        '''<remarks/>
        neexistuje
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentPriznakspisu
        
        '''<remarks/>
        pisemnost
        
        '''<remarks/>
        spis
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("pisemnost-ve-spisu")>  _
        pisemnostvespisu
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentStavdistribuce
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("neni-v-distribuci")>  _
        nenivdistribuci
        
        '''<remarks/>
        pridelen
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("na-ceste")>  _
        naceste
        
        '''<remarks/>
        predan
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0" &  _
        ".0")>  _
    Public Enum XrgWfldokumentStavdokumentu
        
        '''<remarks/>
        podano
        
        '''<remarks/>
        nevyrizen
        
        '''<remarks/>
        vyrizen
        
        '''<remarks/>
        uzavren
        
        '''<remarks/>
        ulozen
        
        '''<remarks/>
        vypraven
        
        '''<remarks/>
        stornovan
        
        '''<remarks/>
        ztracen
        
        '''<remarks/>
        zastaven
        
        '''<remarks/>
        priorovan
        
        '''<remarks/>
        archivovano
        
        '''<remarks/>
        skartovano
    End Enum
    
End Namespace

Namespace WsGin.DetailEsu.Response
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/response/v_1.0.0.0")>  _
    Public Enum XrgDetailesuAktivita
        
        '''<remarks/>
        aktivni
        
        '''<remarks/>
        pripraven
        
        '''<remarks/>
        neaktivni
        
        '''<remarks/>
        navrh
        
        '''<remarks/>
        zrusen
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/response/v_1.0.0.0")>  _
    Public Enum XrgDetailesuPlatcedph
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("platce-dph")>  _
        platcedph
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("neplatce-dph")>  _
        neplatcedph
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/response/v_1.0.0.0")>  _
    Public Enum XrgDetailesuTypesu
        
        '''<remarks/>
        neurceno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("fyz-osoba")>  _
        fyzosoba
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("fyz-osoba-osvc")>  _
        fyzosobaosvc
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("pravnicka-osoba")>  _
        pravnickaosoba
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/response/v_1.0.0.0")>  _
    Public Enum XrgDetailesuVerifikace
        
        '''<remarks/>
        neurceno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("neverifikovano-prepsat")>  _
        neverifikovanoprepsat
        
        '''<remarks/>
        neverifikovano
        
        '''<remarks/>
        verifikovano
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-uir")>  _
        overenovuir
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-szr-ruian")>  _
        overenovszrruian
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-rob-nevalidni")>  _
        overenovrobnevalidni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-rob-validni")>  _
        overenovrobvalidni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-szr-rob")>  _
        overenovszrrob
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-rro-nevalidni")>  _
        overenovrronevalidni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-rro-validni")>  _
        overenovrrovalidni
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-ros")>  _
        overenovros
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overeno-v-isds")>  _
        overenovisds
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overovano-v-ros")>  _
        overovanovros
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("overovano-v-szr-rob")>  _
        overovanovszrrob
    End Enum
    
End Namespace
