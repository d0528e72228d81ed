' Declares the callback delegates, XML-bound enumerations and completion-argument classes for an
' asynchronous SOAP client built on System.Web.Services. When an asynchronous call finishes, its
' outcome is packed into an AsyncCompletedEventArgs-derived object that holds the raw results
' array, any exception, a cancelled flag and the caller's user state, and that object is handed to
' a subscriber through one of the delegates. Each typed Result property reads element zero of the
' results array only after the base class has had the chance to rethrow a stored error or reject a
' cancelled call, so a subscriber must check Error or Cancelled first or be ready for that
' exception. The enumerations are anonymous XML types in two target namespaces. XmlSerializer
' writes and matches each member by its name unless an XmlEnumAttribute supplies different wire
' text, so renaming a member changes the XML it accepts, while reordering members only shifts
' their underlying integers.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WseObec
    
    ''' <summary>
    ''' Subscriber signature for the completion of DokumentPostoupeniZadost. Its second argument is
    ''' an operation-specific args type rather than the plain AsyncCompletedEventArgs used by some
    ''' of the delegates below. The sender arrives as Object, so a handler that needs the client has
    ''' to cast it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub DokumentPostoupeniZadostCompletedEventHandler(ByVal sender As Object, ByVal e As DokumentPostoupeniZadostCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum DokumentVlozeniDoSpisuDokumentyVlozeneDokumentIdVlozenyStavZarazeniDoSpisu
        
        '''<remarks/>
        Vlozen
        
        '''<remarks/>
        Vyjmut
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum DokumentVlozeniDoSpisuDokumentyVlozeneDokumentUplnyVlozenyStavZarazeniDoSpisu
        
        '''<remarks/>
        Vlozen
        
        '''<remarks/>
        Vyjmut
    End Enum
    
    ''' <summary>
    ''' DokumentZalozeni follows the same shape, with its own args type, so a handler written for
    ''' one operation cannot be attached to another operation's event without changing its parameter
    ''' type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub DokumentZalozeniCompletedEventHandler(ByVal sender As Object, ByVal e As DokumentZalozeniCompletedEventArgs)
    
    ''' <summary>
    ''' Completion of ProfilDokumentuZadost is reported with plain AsyncCompletedEventArgs, which
    ''' has no Result member. A handler can learn only whether the call failed (Error), was
    ''' cancelled (Cancelled) and which request it belonged to (UserState).
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub ProfilDokumentuZadostCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' ProfilSpisuZadost has the same result-less signature. The two delegates match in shape but
    ''' remain distinct types, so one handler method fits both, yet an instance of one delegate
    ''' cannot be assigned where the other is expected.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub ProfilSpisuZadostCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    ''' <summary>
    ''' Completions arrive with SeznamDokumentuProPostoupeniCompletedEventArgs, declared at the end
    ''' of this file, whose Result returns the typed response or throws on failure or cancellation.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub SeznamDokumentuProPostoupeniCompletedEventHandler(ByVal sender As Object, ByVal e As SeznamDokumentuProPostoupeniCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with SouborZadostCompletedEventArgs below. Reading e.Result inside the handler throws
    ''' if the call failed or was cancelled, so the handler should test e.Error and e.Cancelled
    ''' first.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub SouborZadostCompletedEventHandler(ByVal sender As Object, ByVal e As SouborZadostCompletedEventArgs)
    
    ''' <summary>
    ''' SpisZalozeni uses its own args type, following the same handler shape as the other delegates
    ''' that carry a result.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub SpisZalozeniCompletedEventHandler(ByVal sender As Object, ByVal e As SpisZalozeniCompletedEventArgs)
    
    ''' <summary>
    ''' Pairs with WsTestCompletedEventArgs below, whose Result yields a WsTestResponse.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub WsTestCompletedEventHandler(ByVal sender As Object, ByVal e As WsTestCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum WsTestResponsePosledniOdeslanaDavkaStav
        
        '''<remarks/>
        Neodeslana
        
        '''<remarks/>
        Odeslana
        
        '''<remarks/>
        OdeslanaOdmitnuta
        
        '''<remarks/>
        PotvrzenaBezChyb
        
        '''<remarks/>
        PotvrzenaSChybou
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum WsTestResponsePosledniPrijataDavkaStav
        
        '''<remarks/>
        Neodeslana
        
        '''<remarks/>
        Odeslana
        
        '''<remarks/>
        OdeslanaOdmitnuta
        
        '''<remarks/>
        PotvrzenaBezChyb
        
        '''<remarks/>
        PotvrzenaSChybou
    End Enum
    
    ''' <summary>
    ''' ermsAsyn completes with plain AsyncCompletedEventArgs, so this event reports only success,
    ''' failure or cancellation. UserState is what lets a handler tell which of several outstanding
    ''' requests has finished.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1")>  _
    Friend Delegate Sub ermsAsynCompletedEventHandler(ByVal sender As Object, ByVal e As System.ComponentModel.AsyncCompletedEventArgs)
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Enum tAdresaElektronickaTyp
        
        '''<remarks/>
        tel
        
        '''<remarks/>
        fax
        
        '''<remarks/>
        mail
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Enum tAdresaPostovniTypAdresy
        
        '''<remarks/>
        Neurceno
        
        '''<remarks/>
        Dorucovaci
        
        '''<remarks/>
        TrvaleBydliste
        
        '''<remarks/>
        PrechodneBydliste
        
        '''<remarks/>
        SidloFirmy
        
        '''<remarks/>
        PobockaFirmy
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tFileLinkDmFileMetaType
        
        '''<remarks/>
        main
        
        '''<remarks/>
        enclosure
        
        '''<remarks/>
        signature
        
        '''<remarks/>
        meta
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tProfilDokumentuStavDokumentu
        
        '''<remarks/>
        nevyrizen
        
        '''<remarks/>
        vyrizen
        
        '''<remarks/>
        uzavren
        
        '''<remarks/>
        predanDoSpisovny
        
        '''<remarks/>
        predanDoArchivuNeboSkartovan
        
        '''<remarks/>
        stornovan
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tProfilDokumentuUpravaSkartacniZnak
        
        '''<remarks/>
        A
        
        '''<remarks/>
        S
        
        '''<remarks/>
        V
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tProfilSpisuDokumentyVlozeneDokumentIdVlozenyStavZarazeniDoSpisu
        
        '''<remarks/>
        Vlozen
        
        '''<remarks/>
        Vyjmut
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tProfilSpisuDokumentyVlozeneDokumentUplnyVlozenyStavZarazeniDoSpisu
        
        '''<remarks/>
        Vlozen
        
        '''<remarks/>
        Vyjmut
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tProfilSpisuStavSpisu
        
        '''<remarks/>
        nevyrizen
        
        '''<remarks/>
        vyrizen
        
        '''<remarks/>
        uzavren
        
        '''<remarks/>
        predanDoSpisovny
        
        '''<remarks/>
        predanDoArchivuNeboSkartovan
        
        '''<remarks/>
        stornovan
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tProfilSpisuZpusobVedeni
        
        '''<remarks/>
        Priorace
        
        '''<remarks/>
        SbernyArch
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tSouvisejiciDokumentDuvodId
        
        '''<remarks/>
        odpoved
        
        '''<remarks/>
        souvisejici
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>  _
    Friend Enum tSubjektTypSubjektu
        
        '''<remarks/>
        Neurceno
        
        '''<remarks/>
        Fyzicka
        
        '''<remarks/>
        Osvc
        
        '''<remarks/>
        Pravnicka
        
        '''<remarks/>
        Zamestnanec
        
        '''<remarks/>
        Utvar
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tZasilkaInfoDruhZasilkyId
        
        '''<remarks/>
        ObycejnyBalik
        
        '''<remarks/>
        DoporucenyBalicek
        
        '''<remarks/>
        StandardniBalikDoZahranici
        
        '''<remarks/>
        CennePsani
        
        '''<remarks/>
        CennePsaniDoZahranici
        
        '''<remarks/>
        CennyBalik
        
        '''<remarks/>
        CennyBalikDoZahranici
        
        '''<remarks/>
        ObycejnePsani
        
        '''<remarks/>
        DoporucenaZasilka
        
        '''<remarks/>
        ObycejnaZasilkaDoZahranici
        
        '''<remarks/>
        DoporucenaZasilkaDoZahranici
        
        '''<remarks/>
        ObycejnaSlepeckaZasilka
        
        '''<remarks/>
        DoporucenaSlepeckaZasilka
        
        '''<remarks/>
        ObycejnaSlepeckaZasilkaDoZahranici
        
        '''<remarks/>
        DoporucenaSlepeckaZasilkaDoZahranici
        
        '''<remarks/>
        ObycejnePsaniStandard
        
        '''<remarks/>
        DoporucenaZasilkaStandard
        
        '''<remarks/>
        ObchodniPsani
        
        '''<remarks/>
        ObchodniPsaniDoZahranici
        
        '''<remarks/>
        ObchodniBalikDoZahranici
        
        '''<remarks/>
        ObchodniBalik
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tZasilkaInfoPostovniSluzbyPostovniSluzbaId
        
        '''<remarks/>
        Dodejka
        
        '''<remarks/>
        DoVlastnichRukou
        
        '''<remarks/>
        DoVlastnichRukouVyhradne
        
        '''<remarks/>
        Dobirka
        
        '''<remarks/>
        NeprodluzovatOdberniLhutu
        
        '''<remarks/>
        UdanaCena
        
        '''<remarks/>
        Neskladne
        
        '''<remarks/>
        NeskladneII
        
        '''<remarks/>
        Krehke
        
        '''<remarks/>
        Pilne
        
        '''<remarks/>
        Doplatne
        
        '''<remarks/>
        OdpovedniZasilky
        
        '''<remarks/>
        OpakovaneDodaniBezne
        
        '''<remarks/>
        OpakovaneDodaniZvlastni
        
        '''<remarks/>
        ZkraceniOdberniLhuty3Dny
        
        '''<remarks/>
        ZkraceniOdberniLhuty10Dni
        
        '''<remarks/>
        ProdlouzeniOdberniLhuty1Mesic
        
        '''<remarks/>
        ZkraceniOdberniLhuty7Dni
        
        '''<remarks/>
        Neukladat
        
        '''<remarks/>
        NeprodluzovatLhutu
        
        '''<remarks/>
        NevracetVlozitDoSchranky
        
        '''<remarks/>
        Nevracet
        
        '''<remarks/>
        NevkladatDoSchranky
        
        '''<remarks/>
        TerminovanaVyplata
        
        '''<remarks/>
        Nedosilat
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tZasilkaInfoStavZasilky
        
        '''<remarks/>
        nevypraveno
        
        '''<remarks/>
        vypraveno
        
        '''<remarks/>
        doruceno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vraceno-jiny-duvod-overeno")>  _
        vracenojinyduvodovereno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vraceno-jiny-duvod-neovereno")>  _
        vracenojinyduvodneovereno
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vraceno-adresat-neznamy")>  _
        vracenoadresatneznamy
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vraceno-adresat-se-odstehoval")>  _
        vracenoadresatseodstehoval
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vraceno-neprijato")>  _
        vracenoneprijato
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vraceno-nevyzadano")>  _
        vracenonevyzadano
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("nedoruceno-zpracovano")>  _
        nedorucenozpracovano
        
        '''<remarks/>
        <System.Xml.Serialization.XmlEnumAttribute("vraceno-adresa-nedostatecna")>  _
        vracenoadresanedostatecna
        
        '''<remarks/>
        stornovano
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tZasilkaInfoZpusobManipulaceId
        
        '''<remarks/>
        Posta
        
        '''<remarks/>
        Osobne
        
        '''<remarks/>
        VerejnaVyhlaska
        
        '''<remarks/>
        DetasovanaPosta
        
        '''<remarks/>
        Kuryr
        
        '''<remarks/>
        DorucovaciSluzba
        
        '''<remarks/>
        ElektronickaPosta
        
        '''<remarks/>
        Fax
        
        '''<remarks/>
        DalnopisTelegram
        
        '''<remarks/>
        Telefon
        
        '''<remarks/>
        UstneDoProtokolu
        
        '''<remarks/>
        EPodatelnaNosic
        
        '''<remarks/>
        EPodatelnaWeb
        
        '''<remarks/>
        EPodatelnaMail
        
        '''<remarks/>
        Rep
        
        '''<remarks/>
        DatovaSchranka
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Enum tZasilkaInfoZpusobZachazeniId
        
        '''<remarks/>
        BezDoplnkoveSluzby
        
        '''<remarks/>
        Dodejka
        
        '''<remarks/>
        DodejkaModra
        
        '''<remarks/>
        DodejkaCervena
        
        '''<remarks/>
        Dodejka3D
        
        '''<remarks/>
        DodejkaModra3D
        
        '''<remarks/>
        DodejkaCervena3D
        
        '''<remarks/>
        Dodejka10D
        
        '''<remarks/>
        DodejkaModra10D
        
        '''<remarks/>
        DodejkaCervena10D
        
        '''<remarks/>
        Dodejka1M
        
        '''<remarks/>
        DodejkaModra1M
        
        '''<remarks/>
        DodejkaCervena1M
    End Enum
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Friend Class SouborZadostCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw return values of the completed call, held by reference exactly as they were passed
        ''' to the constructor. This class reads only index 0 and never checks the array's length.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The exception, cancelled flag and userState go to the base class, which exposes them as
        ''' Error, Cancelled and UserState; only results is kept here. Passing Nothing or an empty
        ''' array is accepted at construction. With no error and no cancellation, Result then fails
        ''' with NullReferenceException or IndexOutOfRangeException.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' MyBase.New has to be the first statement of a VB constructor. The base class stores
            ' the error and cancellation state that RaiseExceptionIfNecessary later inspects.
            MyBase.New(exception, cancelled, userState)
            ' Me. is required because the parameter shadows the field. Without it the assignment
            ' would target the parameter and the field would stay Nothing.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Friend ReadOnly Property Result() As SouborZadostResponse
            Get
                ' This check must run before the array is touched. For example, if Error holds a
                ' timeout exception, a TargetInvocationException wrapping it is thrown. If Error
                ' is Nothing and Cancelled is True, an InvalidOperationException is thrown. Only
                ' when neither applies does control reach the cast below.
                Me.RaiseExceptionIfNecessary
                ' CType works at run time here because Option Strict is off. A Nothing element
                ' yields Nothing, and an element of any other type raises InvalidCastException.
                Return CType(Me.results(0),SouborZadostResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for WsTest, built the same way as the SouborZadost class above: base
    ''' error, cancellation and user state, plus a results array whose first element is the
    ''' response.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Friend Class WsTestCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Same role as in the SouborZadost class: the array is taken by reference, and only its
        ''' first slot is read.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' The array is not validated here, so a missing or empty results array shows up only when
        ''' Result is read after a successful completion.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Base state first, as the language requires, so Error and Cancelled are set before
            ' any subscriber can see this object.
            MyBase.New(exception, cancelled, userState)
            ' Field assignment through Me, since the parameter of the same name would otherwise
            ' hide it.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Friend ReadOnly Property Result() As WsTestResponse
            Get
                ' A failed call surfaces as TargetInvocationException whose InnerException is the
                ' stored error, and a cancelled one as InvalidOperationException, so a
                ' WsTestResponse is returned only after a clean completion.
                Me.RaiseExceptionIfNecessary
                ' Element 0 must be a WsTestResponse or Nothing; any other object raises
                ' InvalidCastException at this cast.
                Return CType(Me.results(0),WsTestResponse)
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Completion arguments for SeznamDokumentuProPostoupeni, consumed by the matching delegate
    ''' near the top of the file, with the same result-array layout as the two classes above.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Friend Class SeznamDokumentuProPostoupeniCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Holds the call's raw return values; the response is expected at index 0.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Constructor arguments map one to one onto base state plus the stored array. Nothing in
        ''' this constructor checks results for Nothing or length.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' Must stay the first statement; moving it would not compile in VB.
            MyBase.New(exception, cancelled, userState)
            ' Keeps the array reference for the Result getter; the array contents are not copied.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Friend ReadOnly Property Result() As SeznamDokumentuProPostoupeniResponse
            Get
                ' Reading Result on a failed or cancelled completion throws here rather than
                ' returning Nothing, which lets a handler tell an error apart from a successful
                ' reply that happens to be Nothing.
                Me.RaiseExceptionIfNecessary
                ' The cast assumes the first slot holds a SeznamDokumentuProPostoupeniResponse.
                ' Nothing passes through as Nothing, and a mismatched type raises
                ' InvalidCastException.
                Return CType(Me.results(0),SeznamDokumentuProPostoupeniResponse)
            End Get
        End Property
    End Class
    
End Namespace
