' Maps the XML answer document of a remote lookup service onto objects that XmlSerializer fills
' and writes, and carries the result of the asynchronous GetXmlFile call. Ares_odpovedi is the
' top-level answer: it holds zero or more odpoved entries plus an optional Fault, and its XML
' attributes describe the answer as a whole. Each odpoved carries Error and Zaznam arrays and
' optional values whose presence is tracked by paired Specified flags.
' GetXmlFileCompletedEventArgs hands the deserialized Ares_odpovedi to a
' GetXmlFileCompletedEventHandler once the call ends. The enums fix the exact wire texts allowed
' for each coded field, and each type ending in 1 binds the same schema type name in a different
' schema namespace.
Option Strict Off
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AresGetXmlStandard
    
    ''' <summary>
    ''' odpoved is one answer entry inside Ares_odpovedi.Odpoved; ComClass exposes it to COM, and
    ''' the three GUIDs in the attribute must equal the constants declared below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute("280E39C1-ED32-420d-AA7E-FCD686EA42D1", "A50E8F08-3BFB-4725-9E1B-5A7D476D0295", "7D21BC12-6B00-4082-9A12-1F747328D8D3")>  _
    Public Class odpoved
        
        ''' <summary>
        ''' COM identity of the class; changing any of these three values gives COM clients a
        ''' different class, interface or events interface, so existing registrations and callers
        ''' stop matching.
        ''' </summary>
        Public Const ClassId As String = "280E39C1-ED32-420d-AA7E-FCD686EA42D1"
        Public Const InterfaceId As String = "A50E8F08-3BFB-4725-9E1B-5A7D476D0295"
        Public Const EventsId As String = "7D21BC12-6B00-4082-9A12-1F747328D8D3"
        
        ''' <summary>
        ''' Holds 0 after deserialization when the element was absent; only pomocne_IDFieldSpecified
        ''' tells an absent value apart from a real 0.
        ''' </summary>
        Private pomocne_IDField As Integer
        
        ''' <summary>
        ''' XmlSerializer sets this to True when it reads the Pomocne_ID element and writes that
        ''' element only while this is True, so a caller that sets Pomocne_ID must also set
        ''' Pomocne_IDSpecified or the value is silently dropped.
        ''' </summary>
        Private pomocne_IDFieldSpecified As Boolean
        
        ''' <summary>
        ''' Stays Nothing when the answer has no Error elements, so readers must test for Nothing
        ''' before looping rather than expect an empty array.
        ''' </summary>
        Private errorField() As error_ARES
        
        Private pocet_zaznamuField As Integer
        
        ''' <summary>
        ''' Same presence rule as pomocne_IDFieldSpecified, applied to Pocet_zaznamu.
        ''' </summary>
        Private pocet_zaznamuFieldSpecified As Boolean
        
        ''' <summary>
        ''' Uses the enum from the newer datatypes namespace; an absent element leaves the first
        ''' member FREE (value 0), and only typ_vyhledaniFieldSpecified shows whether it was really
        ''' sent.
        ''' </summary>
        Private typ_vyhledaniField As ares_vyber_typ1
        
        Private typ_vyhledaniFieldSpecified As Boolean
        
        ''' <summary>
        ''' One array item per Zaznam element; like errorField it is Nothing when none are present.
        ''' </summary>
        Private zaznamField() As zaznam
        
        ''' <summary>
        ''' A public parameterless constructor is needed both by XmlSerializer and for creation from
        ''' COM; it sets no defaults, so every field starts at its type's zero value.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property Pomocne_ID() As Integer
            Get
                Return Me.pomocne_IDField
            End Get
            Set
                Me.pomocne_IDField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Pomocne_IDSpecified() As Boolean
            Get
                ' Marked XmlIgnore so the flag itself never appears in XML; the serializer finds
                ' it only by the exact name Pomocne_ID plus Specified, so renaming either property
                ' breaks the pairing.
                Return Me.pomocne_IDFieldSpecified
            End Get
            Set
                Me.pomocne_IDFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Error")>  _
        Public Property [Error]() As error_ARES()
            Get
                ' Returns the stored array itself, so changes made to its items through the
                ' returned reference are seen by this object.
                Return Me.errorField
            End Get
            Set
                ' Each item of the assigned array is written as its own Error element, in array
                ' order, with no wrapper element around them.
                Me.errorField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Pocet_zaznamu() As Integer
            Get
                Return Me.pocet_zaznamuField
            End Get
            Set
                Me.pocet_zaznamuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Pocet_zaznamuSpecified() As Boolean
            Get
                ' Controls Pocet_zaznamu on output exactly as Pomocne_IDSpecified does for
                ' Pomocne_ID.
                Return Me.pocet_zaznamuFieldSpecified
            End Get
            Set
                Me.pocet_zaznamuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Typ_vyhledani() As ares_vyber_typ1
            Get
                ' Written as the member name, for example ICO or OF; the brackets around [OF] only
                ' escape the Visual Basic keyword and the wire text stays OF.
                Return Me.typ_vyhledaniField
            End Get
            Set
                ' Setting the value alone does not emit it; Typ_vyhledaniSpecified must also be
                ' True.
                Me.typ_vyhledaniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Typ_vyhledaniSpecified() As Boolean
            Get
                Return Me.typ_vyhledaniFieldSpecified
            End Get
            Set
                Me.typ_vyhledaniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Zaznam")>  _
        Public Property Zaznam() As zaznam()
            Get
                Return Me.zaznamField
            End Get
            Set
                ' Items map to repeated Zaznam elements with no wrapper, the same way Error does.
                Me.zaznamField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' typ_registru is a code and text pair from the oldest datatypes namespace used here, exposed
    ''' to COM the same way as odpoved.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute("6F225D7C-4D31-40b9-BF0C-757D9DD69FBB", "251C8697-6A66-4c5a-8612-EC8DA3F0779E", "A365BEDE-9E14-4d38-B0D0-D4E752E965A2")>  _
    Public Class typ_registru
        
        Public Const ClassId As String = "6F225D7C-4D31-40b9-BF0C-757D9DD69FBB"
        Public Const InterfaceId As String = "251C8697-6A66-4c5a-8612-EC8DA3F0779E"
        Public Const EventsId As String = "A365BEDE-9E14-4d38-B0D0-D4E752E965A2"
        
        ''' <summary>
        ''' Has no Specified flag, so Kod is always written, as 0 if never set, and an absent
        ''' element also reads back as 0.
        ''' </summary>
        Private kodField As Integer
        
        ''' <summary>
        ''' Nothing when the element is absent, and a Nothing value is not written on output.
        ''' </summary>
        Private textField As String
        
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property Kod() As Integer
            Get
                Return Me.kodField
            End Get
            Set
                Me.kodField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Text() As String
            Get
                Return Me.textField
            End Get
            Set
                Me.textField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Ares_odpovedi is the object returned by GetXmlFileCompletedEventArgs.Result; AnonymousType
    ''' means the schema defines this type inline on its element rather than as a named type.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute("D79BED2D-160D-4b75-AEFF-BB0F3C969294", "7E4D74CD-5C92-4e55-B623-58DF6727FB24", "FB5AAFF6-2BAD-4f2d-A5D4-89037BCE7B87")>  _
    Public Class Ares_odpovedi
        
        Public Const ClassId As String = "D79BED2D-160D-4b75-AEFF-BB0F3C969294"
        Public Const InterfaceId As String = "7E4D74CD-5C92-4e55-B623-58DF6727FB24"
        Public Const EventsId As String = "FB5AAFF6-2BAD-4f2d-A5D4-89037BCE7B87"
        
        ''' <summary>
        ''' Can hold several odpoved entries; odpoved_pocet is a separate attribute that this class
        ''' never derives from this array's length.
        ''' </summary>
        Private odpovedField() As odpoved
        
        ''' <summary>
        ''' Filled only when the document contains a Fault element, otherwise Nothing.
        ''' </summary>
        Private faultField As chybova_odpoved
        
        ''' <summary>
        ''' Serialized as an XML attribute in dateTime form; an absent attribute leaves
        ''' Date.MinValue.
        ''' </summary>
        Private odpoved_datum_casField As Date
        
        ''' <summary>
        ''' Has no Specified flag, so the attribute is always written, 0 included.
        ''' </summary>
        Private odpoved_pocetField As Integer
        
        ''' <summary>
        ''' Starts as Standard from the constructor, which is what an absent odpoved_typ attribute
        ''' leaves in place.
        ''' </summary>
        Private odpoved_typField As ares_dotaz_typ1
        
        ''' <summary>
        ''' Gates output of odpoved_typ: while False the attribute is omitted even though the field
        ''' holds Standard.
        ''' </summary>
        Private odpoved_typFieldSpecified As Boolean
        
        ''' <summary>
        ''' Starts as XML; see the constructor for why this must match the DefaultValue on
        ''' vystup_format.
        ''' </summary>
        Private vystup_formatField As vystup_format1
        
        ''' <summary>
        ''' Starts as klient, matching the DefaultValue on xslt.
        ''' </summary>
        Private xsltField As xslt_ks
        
        ''' <summary>
        ''' String attributes are omitted on output when Nothing and read back as Nothing when
        ''' absent.
        ''' </summary>
        Private validation_XSLTField As String
        
        Private idField As String
        
        ''' <summary>
        ''' The serializer only overwrites fields it finds in the document, so the values set here
        ''' are the results for any attribute the document leaves out.
        ''' </summary>
        Public Sub New()
            MyBase.New()
            Me.odpoved_typField = ares_dotaz_typ1.Standard
            ' Must stay equal to the DefaultValue on vystup_format: XmlSerializer skips writing
            ' the attribute when the value equals that default, and reading relies on this
            ' constructor value to restore it. Example: a document with no vystup_format attribute
            ' deserializes as XML, and serializing that object again writes no vystup_format
            ' attribute.
            Me.vystup_formatField = vystup_format1.XML
            ' Same pairing as above, for xslt with the DefaultValue klient.
            Me.xsltField = xslt_ks.klient
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Odpoved")>  _
        Public Property Odpoved() As odpoved()
            Get
                Return Me.odpovedField
            End Get
            Set
                Me.odpovedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Fault() As chybova_odpoved
            Get
                Return Me.faultField
            End Get
            Set
                Me.faultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property odpoved_datum_cas() As Date
            Get
                Return Me.odpoved_datum_casField
            End Get
            Set
                Me.odpoved_datum_casField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property odpoved_pocet() As Integer
            Get
                Return Me.odpoved_pocetField
            End Get
            Set
                Me.odpoved_pocetField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property odpoved_typ() As ares_dotaz_typ1
            Get
                Return Me.odpoved_typField
            End Get
            Set
                ' Setting odpoved_typ alone does not emit it; odpoved_typSpecified must also be
                ' True.
                Me.odpoved_typField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property odpoved_typSpecified() As Boolean
            Get
                ' Marked XmlIgnore, so the flag never appears in XML and is matched to odpoved_typ
                ' only by its name.
                Return Me.odpoved_typFieldSpecified
            End Get
            Set
                Me.odpoved_typFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(Syvafen.Fenix.Ares.AresGetXmlStandard.vystup_format1.XML)>  _
        Public Property vystup_format() As vystup_format1
            Get
                ' The member jenIC exists only in vystup_format1, not in vystup_format, so a plain
                ' cast of jenIC (value 4) to vystup_format yields a number with no named member.
                Return Me.vystup_formatField
            End Get
            Set
                ' Assigning XML here makes the attribute vanish from the output, because it equals
                ' the declared default.
                Me.vystup_formatField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(Syvafen.Fenix.Ares.AresGetXmlStandard.xslt_ks.klient)>  _
        Public Property xslt() As xslt_ks
            Get
                ' Members are written as the texts klient, server and savexml; klient is never
                ' written because it is the declared default.
                Return Me.xsltField
            End Get
            Set
                Me.xsltField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property validation_XSLT() As String
            Get
                Return Me.validation_XSLTField
            End Get
            Set
                ' No check is made on the text; whatever string is set is written verbatim as the
                ' attribute value.
                Me.validation_XSLTField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As String
            Get
                ' Maps to an attribute named Id; Nothing omits it on output.
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetXmlFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        ''' <summary>
        ''' Raw outputs of the asynchronous call; slot 0 holds the answer object read by Result.
        ''' </summary>
        Private results() As Object
        
        ''' <summary>
        ''' Friend constructor, so only code in this assembly builds these args, passing the outputs
        ''' together with whatever error or cancel state the call ended with.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            ' The base class stores the error, the cancelled flag and the user state that
            ' RaiseExceptionIfNecessary later reads.
            MyBase.New(exception, cancelled, userState)
            ' Stores the array reference as passed; Result reads it lazily on each access.
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Ares_odpovedi
            Get
                ' Throws before the cast if the call failed, with a TargetInvocationException
                ' wrapping the error, or was cancelled, with an InvalidOperationException, so a
                ' failed call never yields a result.
                Me.RaiseExceptionIfNecessary
                ' CType throws InvalidCastException if slot 0 holds another type, and a Nothing in
                ' slot 0 is returned as Nothing.
                Return CType(Me.results(0),Ares_odpovedi)
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0")>  _
    Public Delegate Sub GetXmlFileCompletedEventHandler(ByVal sender As Object, ByVal e As GetXmlFileCompletedEventArgs)


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.1")>  _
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
        Vypis_DML
        
        '''<remarks/>
        Vypis_CNS
        
        '''<remarks/>
        Vypis_OSS
        
        '''<remarks/>
        Vypis_POZ
        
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
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="ares_dotaz_typ", Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4")>  _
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
        
        '''<remarks/>
        Vypis_ros
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.1")>  _
    Public Enum ares_vyber_typ
        
        '''<remarks/>
        FREE
        
        '''<remarks/>
        ICO
        
        '''<remarks/>
        RC
        
        '''<remarks/>
        [OF]
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="ares_vyber_typ", Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4")>  _
    Public Enum ares_vyber_typ1
        
        '''<remarks/>
        FREE
        
        '''<remarks/>
        ICO
        
        '''<remarks/>
        RC
        
        '''<remarks/>
        [OF]
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4")>  _
    Public Enum pf_osoba
        
        '''<remarks/>
        F
        
        '''<remarks/>
        P
        
        '''<remarks/>
        X
        
        '''<remarks/>
        Z
        
        '''<remarks/>
        O
        
        '''<remarks/>
        C
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4")>  _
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
        <System.Xml.Serialization.XmlEnumAttribute("Evropská společnost")>  _
        Evropskáspolečnost
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1")>  _
    Public Enum vyhledano_dle
        
        '''<remarks/>
        ICO
        
        '''<remarks/>
        RC
        
        '''<remarks/>
        [OF]
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.1")>  _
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
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="vystup_format", Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4")>  _
    Public Enum vystup_format1
        
        '''<remarks/>
        XML
        
        '''<remarks/>
        HTML
        
        '''<remarks/>
        XHTML
        
        '''<remarks/>
        TEXT
        
        '''<remarks/>
        jenIC
    End Enum


    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4")>  _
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
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4")>  _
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
        RŠ
        
        '''<remarks/>
        EZP
    End Enum

End Namespace
