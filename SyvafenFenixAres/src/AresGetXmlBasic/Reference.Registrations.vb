' Holds data classes that the .NET XmlSerializer maps to and from elements of one XML schema
' namespace, so that XML can be read into an object graph and written back out. Each class only
' stores values in private fields behind plain properties, and the attributes on those properties
' decide the XML shape: XmlAttribute gives an attribute, XmlText gives text content, XmlElement
' gives repeated children, and an unmarked property gives a child element named after it.
' registrace holds an array of spisova_znacka and a stav, and registrace_RZP holds a
' zivnostensky_urad and a financni_urad. Optional value-typed members are paired with a Boolean
' ...Specified property that the serializer reads before writing and sets after reading, so
' callers must keep each pair in step. Every class is also exposed to COM through ComClass with
' fixed identifiers.
Option Strict On
Option Explicit On

Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization


Namespace AresGetXmlBasic
    
    ''' <summary>
    ''' Serializes as an element whose text content is Value and which may carry a zdroj attribute.
    ''' The XmlType namespace puts the type in the schema namespace, DebuggerStepThrough makes the
    ''' debugger step over the accessors, and Serializable lets binary serialization copy every
    ''' private field, including the Specified flags.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("49BFABB3-D7E5-415B-B98E-EB5782CE4CA3", "76149FE7-D82A-41DF-AB8B-773EE231D5F3", "33448422-242F-45E4-8277-D8DD10F9950A")>  _
    Public Class kategorie_poctu_pracovniku
        ''' <summary>
        ''' These three constants repeat the GUIDs passed to ComClass on the class, which become the
        ''' COM class, interface and events identifiers. They must stay equal to the attribute
        ''' arguments and unchanged once COM clients are registered against them, or those clients
        ''' can no longer find the class.
        ''' </summary>
        Public Const ClassId As String = "49BFABB3-D7E5-415B-B98E-EB5782CE4CA3"
        Public Const InterfaceId As String = "76149FE7-D82A-41DF-AB8B-773EE231D5F3"
        Public Const EventsId As String = "33448422-242F-45E4-8277-D8DD10F9950A"

        ''' <summary>
        ''' Backing store for the zdroj attribute. It holds the enum's zero value until something
        ''' assigns it.
        ''' </summary>
        Private zdrojField As zdroj_type
        
        ''' <summary>
        ''' Flag that decides whether zdroj is written at all. It defaults to False, so setting
        ''' zdroj alone leaves the attribute out of the output.
        ''' </summary>
        Private zdrojFieldSpecified As Boolean
        
        Private valueField As String
        
        ''' <summary>
        ''' The XmlSerializer looks for a Boolean property named after this one plus Specified. When
        ''' writing, it emits the zdroj attribute only if zdrojSpecified is True. When reading, it
        ''' sets zdrojSpecified to True only if the attribute was present.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. Without it the serializer would write
        ''' the flag as a separate element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlText makes this string the element's character content rather than a child element.
        ''' If it is Nothing, the element is written empty, still with its zdroj attribute when
        ''' zdrojSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' Groups two child elements, SKO and SVY, both of type stav_upadce_CEU. Neither has a
    ''' Specified partner, so presence on output depends only on the value the serializer finds in
    ''' each property.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("0C99487F-A370-4150-A114-7582B2990B46", "DA9C9695-ACCA-4C8B-9B2A-A4348457870E", "A3C3BCB7-5009-4DB0-A299-FE82ADDD574C")>  _
    Public Class stav_subjektu_ceu
        Public Const ClassId As String = "0C99487F-A370-4150-A114-7582B2990B46"
        Public Const InterfaceId As String = "DA9C9695-ACCA-4C8B-9B2A-A4348457870E"
        Public Const EventsId As String = "A3C3BCB7-5009-4DB0-A299-FE82ADDD574C"

        Private sKOField As stav_upadce_CEU

        Private sVYField As stav_upadce_CEU

        ''' <summary>
        ''' Child element named SKO, after the property name. The setter stores what it is given
        ''' with no checks, and the same holds for SVY below.
        ''' </summary>
        Public Property SKO() As stav_upadce_CEU
            Get
                Return Me.sKOField
            End Get
            Set
                Me.sKOField = value
            End Set
        End Property

        Public Property SVY() As stav_upadce_CEU
            Get
                Return Me.sVYField
            End Get
            Set
                Me.sVYField = value
            End Set
        End Property

    End Class

    ''' <summary>
    ''' Pairs a Short code in KFU with a string in NFU, both serialized as child elements. A
    ''' financni_urad instance is used by registrace_RZP.FU.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("AA33EFBD-8E3B-4C21-BA28-E0CC590491D0", "CA0DB568-FC91-4ECC-90C3-0B9717E0CCB9", "682A5F39-5F51-469F-BF5B-CCA7CC432269")>  _
    Public Class financni_urad
        Public Const ClassId As String = "AA33EFBD-8E3B-4C21-BA28-E0CC590491D0"
        Public Const InterfaceId As String = "CA0DB568-FC91-4ECC-90C3-0B9717E0CCB9"
        Public Const EventsId As String = "682A5F39-5F51-469F-BF5B-CCA7CC432269"

        Private kFUField As Short

        Private nFUField As String

        ''' <summary>
        ''' Short is a value type with no Specified partner, so the KFU element is always written.
        ''' For example, 0 is written when KFU was never set, and 0 is also what reading yields when
        ''' the element is missing. Input outside the Short range −32768 to 32767 makes
        ''' deserialization fail.
        ''' </summary>
        Public Property KFU() As Short
            Get
                Return Me.kFUField
            End Get
            Set
                Me.kFUField = value
            End Set
        End Property

        ''' <summary>
        ''' String members are written only when they are not Nothing. An empty string still
        ''' produces an empty element, so Nothing and "" give different XML.
        ''' </summary>
        Public Property NFU() As String
            Get
                Return Me.nFUField
            End Get
            Set
                Me.nFUField = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' Five child elements: the Integer KZU, always written and 0 when unset, and the strings NZU,
    ''' N, NU and PSC, each written only when not Nothing. registrace_RZP.ZU holds an instance of
    ''' this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("BCBD53B6-8680-4718-A15A-1E9DD856D41D", "06A7A4F5-96B4-4241-B3CC-0A918D9955DB", "A5638B61-42A8-44CE-BE3E-3E9A4F38016B")>  _
    Public Class zivnostensky_urad
        Public Const ClassId As String = "BCBD53B6-8680-4718-A15A-1E9DD856D41D"
        Public Const InterfaceId As String = "06A7A4F5-96B4-4241-B3CC-0A918D9955DB"
        Public Const EventsId As String = "A5638B61-42A8-44CE-BE3E-3E9A4F38016B"

        ''' <summary>
        ''' Integer rather than Short. On read, values outside the Int32 range cause an exception
        ''' instead of being clipped.
        ''' </summary>
        Private kZUField As Integer

        Private nZUField As String

        Private nField As String

        Private nuField As String

        Private pSCField As String

        ''' <summary>
        ''' The element name comes from the property name, so renaming this property renames the XML
        ''' element and breaks reading of existing documents. The same is true of every unmarked
        ''' property in this set.
        ''' </summary>
        Public Property KZU() As Integer
            Get
                Return Me.kZUField
            End Get
            Set
                Me.kZUField = value
            End Set
        End Property

        Public Property NZU() As String
            Get
                Return Me.nZUField
            End Get
            Set
                Me.nZUField = value
            End Set
        End Property

        Public Property N() As String
            Get
                Return Me.nField
            End Get
            Set
                Me.nField = value
            End Set
        End Property

        Public Property NU() As String
            Get
                Return Me.nuField
            End Get
            Set
                Me.nuField = value
            End Set
        End Property

        Public Property PSC() As String
            Get
                Return Me.pSCField
            End Get
            Set
                Me.pSCField = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' Combines two nested office objects (ZU and FU) with three enum-typed flags of type ano_ne.
    ''' VJ and OR are child elements and aktivni is an attribute. Each of the three flags has a
    ''' Specified partner, so an enum flag appears in output only when its partner is True.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("DD0B4692-D4EF-4D2D-B70E-8F02FAA35F0F", "3351B868-D990-423F-B03D-D12B73BC822E", "77D01820-83FD-45F2-B75F-E0BBDAE42DB3")>  _
    Public Class registrace_RZP
        Public Const ClassId As String = "DD0B4692-D4EF-4D2D-B70E-8F02FAA35F0F"
        Public Const InterfaceId As String = "3351B868-D990-423F-B03D-D12B73BC822E"
        Public Const EventsId As String = "77D01820-83FD-45F2-B75F-E0BBDAE42DB3"

        ''' <summary>
        ''' A reference-typed child. Left as Nothing, the ZU element is left out on write, and it
        ''' stays Nothing after reading XML that lacks it.
        ''' </summary>
        Private zuField As zivnostensky_urad

        ''' <summary>
        ''' Each enum value is only meaningful when its matching Specified flag below is True. If
        ''' the flag is False, the value is skipped on write. After reading XML that lacks the
        ''' element, the value is the enum's zero value, which cannot be told apart from an explicit
        ''' zero.
        ''' </summary>
        Private vjField As ano_ne

        Private vjFieldSpecified As Boolean

        Private orField As ano_ne

        Private orFieldSpecified As Boolean

        Private fuField As financni_urad

        Private aktivniField As ano_ne

        Private aktivniFieldSpecified As Boolean

        Public Property ZU() As zivnostensky_urad
            Get
                Return Me.zuField
            End Get
            Set
                Me.zuField = value
            End Set
        End Property

        ''' <summary>
        ''' For example, setting VJ but leaving VJSpecified False produces no VJ element. Setting
        ''' both produces one VJ element holding the enum member's XML name.
        ''' </summary>
        Public Property VJ() As ano_ne
            Get
                Return Me.vjField
            End Get
            Set
                Me.vjField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property VJSpecified() As Boolean
            Get
                Return Me.vjFieldSpecified
            End Get
            Set
                Me.vjFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' The brackets are needed because OR is a Visual Basic keyword. The serializer still uses
        ''' the bare name, so the element is written and read as OR.
        ''' </summary>
        Public Property [OR]() As ano_ne
            Get
                Return Me.orField
            End Get
            Set
                Me.orField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property ORSpecified() As Boolean
            Get
                Return Me.orFieldSpecified
            End Get
            Set
                Me.orFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Like ZU, this is a reference type, so it has no Specified flag. Nothing alone decides
        ''' that the FU element is left out.
        ''' </summary>
        Public Property FU() As financni_urad
            Get
                Return Me.fuField
            End Get
            Set
                Me.fuField = value
            End Set
        End Property

        ''' <summary>
        ''' Unlike VJ and OR, this enum is written as an attribute on the registrace_RZP element
        ''' rather than as a child element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property aktivni() As ano_ne
            Get
                Return Me.aktivniField
            End Get
            Set
                Me.aktivniField = value
            End Set
        End Property

        ''' <summary>
        ''' Gates aktivni in the same way VJSpecified gates VJ. After reading, check it before
        ''' trusting aktivni.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property aktivniSpecified() As Boolean
            Get
                Return Me.aktivniFieldSpecified
            End Get
            Set
                Me.aktivniFieldSpecified = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' A code and text pair. K is an Integer that is always written, and T is a string written only
    ''' when it is not Nothing. The stav class uses this type for four of its children.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("7D484232-6DA9-43AF-8421-A5841FCD73E9", "901001DF-728F-4EBB-8D39-C31120E5F004", "4A663E98-E193-404C-9412-01B4ECE0973E")>  _
    Public Class stav_KVZ
        Public Const ClassId As String = "7D484232-6DA9-43AF-8421-A5841FCD73E9"
        Public Const InterfaceId As String = "901001DF-728F-4EBB-8D39-C31120E5F004"
        Public Const EventsId As String = "4A663E98-E193-404C-9412-01B4ECE0973E"

        ''' <summary>
        ''' Defaults to 0. After reading, a 0 here can mean either that the XML held 0 or that the K
        ''' element was missing.
        ''' </summary>
        Private kField As Integer

        Private tField As String

        Public Property K() As Integer
            Get
                Return Me.kField
            End Get
            Set
                Me.kField = value
            End Set
        End Property

        Public Property T() As String
            Get
                Return Me.tField
            End Get
            Set
                Me.tField = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' Bundles SSU, which is gated by SSUSpecified, with four stav_KVZ children: KKZ, VY, ZAM and
    ''' LI. Each of the four is independent and is left out when it is Nothing. registrace.SOR holds
    ''' an instance of this class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("49DEC504-960E-44DC-9C57-467920E9C0E8", "01EBAD4F-7849-4F5B-82D6-FC4010EE03AB", "45A19804-63F8-4C27-9791-B4405826AAC2")>  _
    Public Class stav
        Public Const ClassId As String = "49DEC504-960E-44DC-9C57-467920E9C0E8"
        Public Const InterfaceId As String = "01EBAD4F-7849-4F5B-82D6-FC4010EE03AB"
        Public Const EventsId As String = "45A19804-63F8-4C27-9791-B4405826AAC2"

        ''' <summary>
        ''' SSU is written only when sSUFieldSpecified is True. Its zero value shows after reading
        ''' whenever that flag comes back False.
        ''' </summary>
        Private sSUField As stav_subjektu

        Private sSUFieldSpecified As Boolean

        Private kKZField As stav_KVZ

        Private vyField As stav_KVZ

        Private zAMField As stav_KVZ

        Private liField As stav_KVZ

        ''' <summary>
        ''' Unlike the four stav_KVZ properties below, SSU has a Specified partner, so Nothing is
        ''' not what decides whether it is written.
        ''' </summary>
        Public Property SSU() As stav_subjektu
            Get
                Return Me.sSUField
            End Get
            Set
                Me.sSUField = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set to True together with SSU for the SSU element to reach the output.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property SSUSpecified() As Boolean
            Get
                Return Me.sSUFieldSpecified
            End Get
            Set
                Me.sSUFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' KKZ, VY, ZAM and LI all share the stav_KVZ shape. Each is written as its own element,
        ''' named after its property, in the order the properties are declared.
        ''' </summary>
        Public Property KKZ() As stav_KVZ
            Get
                Return Me.kKZField
            End Get
            Set
                Me.kKZField = value
            End Set
        End Property

        Public Property VY() As stav_KVZ
            Get
                Return Me.vyField
            End Get
            Set
                Me.vyField = value
            End Set
        End Property

        Public Property ZAM() As stav_KVZ
            Get
                Return Me.zAMField
            End Get
            Set
                Me.zAMField = value
            End Set
        End Property

        Public Property LI() As stav_KVZ
            Get
                Return Me.liField
            End Get
            Set
                Me.liField = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' Has the same K and T shape as stav_KVZ but is a separate XML type, so instances of one
    ''' cannot be assigned to properties of the other. spisova_znacka.SD holds an instance of this
    ''' class.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("1B85F8AB-E7F3-4A58-B672-E89C19FBA024", "18B0F89B-CECF-4A3B-8BE7-036685F4B373", "1F650FD8-A013-41A6-8905-4D04104322F0")>  _
    Public Class soud
        Public Const ClassId As String = "1B85F8AB-E7F3-4A58-B672-E89C19FBA024"
        Public Const InterfaceId As String = "18B0F89B-CECF-4A3B-8BE7-036685F4B373"
        Public Const EventsId As String = "1F650FD8-A013-41A6-8905-4D04104322F0"

        Private kField As Integer

        Private tField As String

        Public Property K() As Integer
            Get
                Return Me.kField
            End Get
            Set
                Me.kField = value
            End Set
        End Property

        Public Property T() As String
            Get
                Return Me.tField
            End Get
            Set
                Me.tField = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' Nests a soud in SD and a string in OV as child elements. It also carries three optional
    ''' attributes, dod, ddo and zdroj, each gated by its own Specified flag. registrace holds this
    ''' type as a repeated SZ array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("08450A06-CAEF-4705-B4C6-005598135BC6", "4C6A1825-16DE-4208-8F4B-D34581CAE958", "BDA9A839-E9C4-4C79-9353-A071D2F1F3C4")>  _
    Public Class spisova_znacka
        Public Const ClassId As String = "08450A06-CAEF-4705-B4C6-005598135BC6"
        Public Const InterfaceId As String = "4C6A1825-16DE-4208-8F4B-D34581CAE958"
        Public Const EventsId As String = "BDA9A839-E9C4-4C79-9353-A071D2F1F3C4"

        ''' <summary>
        ''' Nothing means no SD element is written. After reading XML that lacks SD, this stays
        ''' Nothing, so callers must check for it before using K or T.
        ''' </summary>
        Private sdField As soud

        Private ovField As String

        ''' <summary>
        ''' Unset Date fields hold Date.MinValue, which is 1 January 0001. The Specified flags are
        ''' the only way to tell a missing date from a real one.
        ''' </summary>
        Private dodField As Date

        Private dodFieldSpecified As Boolean

        Private ddoField As Date

        Private ddoFieldSpecified As Boolean

        Private zdrojField As zdroj_type

        Private zdrojFieldSpecified As Boolean

        Public Property SD() As soud
            Get
                Return Me.sdField
            End Get
            Set
                Me.sdField = value
            End Set
        End Property

        Public Property OV() As String
            Get
                Return Me.ovField
            End Get
            Set
                Me.ovField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType "date" maps this value to an XML date with no time part. Any time of day stored
        ''' in the Date is dropped on write, so 2020-05-01 14:30 is written as 2020-05-01. On read,
        ''' the time part is midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")> _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property

        ''' <summary>
        ''' This must be True for the dod attribute to be written. After reading, it is False when
        ''' the attribute was absent, in which case dod holds Date.MinValue.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Follows the same date-only mapping as dod. Nothing here checks that ddo is later than
        ''' dod.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")> _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' This is the same enum-and-flag pattern as kategorie_poctu_pracovniku.zdroj, but here
        ''' zdroj is an attribute on a spisova_znacka element.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()> _
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property

        ''' <summary>
        ''' Leaving this False omits zdroj even if a value was assigned.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property

    End Class
    
    ''' <summary>
    ''' The outermost class in this set. It holds the SZ array and the SOR status, and gives callers
    ''' a route down to the soud and stav_KVZ details.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3")>  _
    <Serializable(), _
    ComClass("B45394A3-2878-4F89-AB37-3AC23408A72A", "CB4565F4-96D5-4911-B610-09DA2F1E4E15", "FFB9AAF1-5C16-4AA1-9004-51F6DF272BEA")>  _
    Public Class registrace
        Public Const ClassId As String = "B45394A3-2878-4F89-AB37-3AC23408A72A"
        Public Const InterfaceId As String = "CB4565F4-96D5-4911-B610-09DA2F1E4E15"
        Public Const EventsId As String = "FFB9AAF1-5C16-4AA1-9004-51F6DF272BEA"

        ''' <summary>
        ''' A plain array, not a list, so adding an entry means allocating a new, larger array and
        ''' assigning it back through SZ.
        ''' </summary>
        Private szField() As spisova_znacka

        Private sORField As stav

        ''' <summary>
        ''' XmlElement("SZ") on an array writes each item as its own SZ element directly under
        ''' registrace, with no wrapping element. For example, an array of two items gives two
        ''' sibling SZ elements, and Nothing gives none. Reading XML with no SZ elements leaves the
        ''' property as Nothing rather than an empty array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("SZ")> _
        Public Property SZ() As spisova_znacka()
            Get
                Return Me.szField
            End Get
            Set
                Me.szField = value
            End Set
        End Property

        ''' <summary>
        ''' A single child element, SOR, holding a stav. It is left out on write when Nothing and
        ''' stays Nothing after reading XML without it.
        ''' </summary>
        Public Property SOR() As stav
            Get
                Return Me.sORField
            End Get
            Set
                Me.sORField = value
            End Set
        End Property

    End Class

End Namespace
