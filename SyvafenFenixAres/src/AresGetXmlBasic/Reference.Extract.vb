' Holds serializable data classes that map one XML vocabulary onto .NET objects, so XmlSerializer
' can turn a document into a vypis_basic or uvod graph and write it back. vypis_basic is the
' aggregate: its ICO, DIC and [OF] members hold instances of the three small value-carrying
' classes defined alongside it, and its remaining members point at further types declared
' elsewhere in the namespace. Every optional date and zdroj value has a matching Boolean
' ...Specified flag that decides whether the serializer writes it and records whether it was read.
' Each class is also exposed to COM with fixed identifiers and a public parameterless constructor.
Namespace AresGetXmlBasic

    ''' <summary>
    ''' Carries one text value plus optional dod, ddo and zdroj attributes, written as XML text
    ''' content with attributes on the same element. Serializable permits binary serialization of
    ''' the private fields, DebuggerStepThrough makes the debugger skip these plain accessors, and
    ''' ComClass publishes the public members to COM under the three identifiers below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("8BF6EAAE-0FF0-4495-8265-7E4C1EF58A90", "76F0914A-6B92-4028-8B88-B4E03E9B1079", "047AC3CC-D093-440C-BF12-E1594CAEFDB2")>  _
    Public Class obchodni_firma

        ''' <summary>
        ''' These three constants must stay equal to the strings in the ComClass attribute above;
        ''' they fix the COM class, interface and events identity, so COM clients that are already
        ''' registered stop binding if any one of them changes.
        ''' </summary>
        Public Const ClassId As String = "8BF6EAAE-0FF0-4495-8265-7E4C1EF58A90"
        Public Const InterfaceId As String = "76F0914A-6B92-4028-8B88-B4E03E9B1079"
        Public Const EventsId As String = "047AC3CC-D093-440C-BF12-E1594CAEFDB2"

        ''' <summary>
        ''' A Date is a value type and cannot be Nothing, so it holds Date.MinValue until it is set;
        ''' dodFieldSpecified is the only record of whether the attribute really exists.
        ''' </summary>
        Private dodField As Date

        Private dodFieldSpecified As Boolean

        Private ddoField As Date

        Private ddoFieldSpecified As Boolean

        ''' <summary>
        ''' Paired with zdrojFieldSpecified so that a default value left unset is not mistaken for
        ''' one that was read from the document.
        ''' </summary>
        Private zdrojField As zdroj_type

        Private zdrojFieldSpecified As Boolean

        Private valueField As String

        ''' <summary>
        ''' DataType "date" makes the serializer read and write only the calendar date, so any
        ''' time-of-day part of the assigned Date is dropped on output and comes back as midnight.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlSerializer keys on the "Specified" suffix: when this is False, dod is left out of the
        ''' output whatever its value, and when a document containing dod is read, the serializer
        ''' sets it to True. XmlIgnore keeps the flag itself out of the XML. Callers who set dod
        ''' must also set this to True or the date is silently lost.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Handled the same way as dod: a date-only attribute, written only while ddoSpecified is
        ''' True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Written as an attribute rather than as a child element, and only when zdrojSpecified is
        ''' True.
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
        ''' Reading sets this flag to True when zdroj appears; when it is False, zdroj holds its
        ''' type's default and should not be relied on.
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
        ''' XmlText maps this property to the element's own character content, not to a child
        ''' element. Setting it to Nothing writes an element that has attributes but no text.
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

        ''' <summary>
        ''' XmlSerializer and COM activation both need a public parameterless constructor to build
        ''' an instance; removing or narrowing this one breaks deserialization and COM creation.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class

    ''' <summary>
    ''' The same text-with-attributes shape as obchodni_firma, but with only the optional zdroj
    ''' attribute and no date range.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("0420192F-EC8D-44AB-89F9-A8E6105DAB3A", "DAAA7589-9FDE-490F-BDC4-437777AE3912", "1BC9CD94-477C-4D32-889E-01BBDDA9EFE4")>  _
    Public Class dic

        ''' <summary>
        ''' These must match the ComClass attribute on dic; they are separate from the other
        ''' classes' identifiers, so each class registers as its own COM type.
        ''' </summary>
        Public Const ClassId As String = "0420192F-EC8D-44AB-89F9-A8E6105DAB3A"
        Public Const InterfaceId As String = "DAAA7589-9FDE-490F-BDC4-437777AE3912"
        Public Const EventsId As String = "1BC9CD94-477C-4D32-889E-01BBDDA9EFE4"

        ''' <summary>
        ''' Meaningful only while zdrojFieldSpecified is True.
        ''' </summary>
        Private zdrojField As zdroj_type

        Private zdrojFieldSpecified As Boolean

        Private valueField As String

        ''' <summary>
        ''' Serialized as an attribute of the dic element, with the element's text held in Value.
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
        ''' When this is False, zdroj is omitted on write even if it has been assigned.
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
        ''' Carries the element's text content. A dic element that has no text reads back as an
        ''' empty string, not as Nothing.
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

        ''' <summary>
        ''' A parameterless constructor is needed here for both XmlSerializer and COM creation.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class

    ''' <summary>
    ''' Structured exactly like obchodni_firma: the text content in Value, optional dod and ddo date
    ''' attributes, and an optional zdroj attribute, each guarded by its own Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("544A5804-EF8D-4480-BB79-52D8FCB866A9", "F257210F-F5C8-4251-AB6E-EB310632B8AF", "DE589AAD-EBDE-496F-BAAC-400C46B82A82")>  _
    Public Class ico

        ''' <summary>
        ''' Must match the GUIDs in the ComClass attribute on ico.
        ''' </summary>
        Public Const ClassId As String = "544A5804-EF8D-4480-BB79-52D8FCB866A9"
        Public Const InterfaceId As String = "F257210F-F5C8-4251-AB6E-EB310632B8AF"
        Public Const EventsId As String = "DE589AAD-EBDE-496F-BAAC-400C46B82A82"

        ''' <summary>
        ''' Stays at Date.MinValue unless it is set or read; check dodFieldSpecified before trusting
        ''' it.
        ''' </summary>
        Private dodField As Date

        Private dodFieldSpecified As Boolean

        Private ddoField As Date

        Private ddoFieldSpecified As Boolean

        Private zdrojField As zdroj_type

        Private zdrojFieldSpecified As Boolean

        Private valueField As String

        ''' <summary>
        ''' Date-only attribute: when it is written, the time part of the Date is discarded.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property dod() As Date
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property

        ''' <summary>
        ''' The serializer reads this flag when writing and sets it when reading. Example: with dod
        ''' assigned and this flag False, the output ico element has no dod attribute.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property ddo() As Date
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Emitted as an attribute, gated by zdropSpecified.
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
        ''' The text inside the ico element. It is a String, so leading zeros or other formatting in
        ''' the source text are kept exactly as read.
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

        ''' <summary>
        ''' Required by XmlSerializer and by COM activation.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class

    ''' <summary>
    ''' The aggregate record: scalar members become child elements named after their properties, and
    ''' the arrays use two layouts, either flat repeated elements or a wrapper element with named
    ''' items. Reference-typed members that are Nothing are left out on write, and elements that are
    ''' absent on read leave them Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("8A5F00BE-1C45-485A-B502-B426622E6308", "8C46D612-21F8-4FBA-800F-1B599810E883", "C7F0EF17-ABDC-4160-A62F-85C3F362233A")>  _
    Public Class vypis_basic

        ''' <summary>
        ''' Must match the ComClass attribute on vypis_basic to keep its COM identity stable.
        ''' </summary>
        Public Const ClassId As String = "8A5F00BE-1C45-485A-B502-B426622E6308"
        Public Const InterfaceId As String = "8C46D612-21F8-4FBA-800F-1B599810E883"
        Public Const EventsId As String = "C7F0EF17-ABDC-4160-A62F-85C3F362233A"

        ''' <summary>
        ''' Holds an ico instance, so the ICO element carries its own text and attributes rather
        ''' than a plain string.
        ''' </summary>
        Private iCOField As ico

        Private dICField As dic

        Private ofField As obchodni_firma

        ''' <summary>
        ''' Date-only element value, written only while dvFieldSpecified is True.
        ''' </summary>
        Private dvField As Date

        Private dvFieldSpecified As Boolean

        Private dzField As Date

        Private dzFieldSpecified As Boolean

        Private pfField As pravni_forma

        ''' <summary>
        ''' Array field serialized through the wrapper element described on Doplnujici_PF.
        ''' </summary>
        Private doplnujici_PFField() As pravni_forma

        Private adField As adresa_dorucovaci

        Private aaField As adresa_ARES

        Private adr_puvField As adresa_ARES

        Private pSUField As String

        ''' <summary>
        ''' Repeating member written with no wrapper element; see ROR.
        ''' </summary>
        Private rORField() As registrace

        Private rRZField() As registrace_RZP

        Private sCEUField As stav_subjektu_ceu

        Private kPPField As kategorie_poctu_pracovniku

        Private oKECEField() As okec

        Private naceField() As nace

        Private pPIField() As texty

        Private obory_cinnostiField() As obor_cinnosti

        ''' <summary>
        ''' Has no XML attribute, so the serializer uses the property name ICO as the element name.
        ''' </summary>
        Public Property ICO() As ico
            Get
                Return Me.iCOField
            End Get
            Set
                Me.iCOField = value
            End Set
        End Property

        Public Property DIC() As dic
            Get
                Return Me.dICField
            End Get
            Set
                Me.dICField = value
            End Set
        End Property

        ''' <summary>
        ''' OF is a Visual Basic keyword, so the brackets escape it; the element name is still OF.
        ''' </summary>
        Public Property [OF]() As obchodni_firma
            Get
                Return Me.ofField
            End Get
            Set
                Me.ofField = value
            End Set
        End Property

        ''' <summary>
        ''' An element rather than an attribute, but the same date-only rule applies, and it is
        ''' omitted unless DVSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property DV() As Date
            Get
                Return Me.dvField
            End Get
            Set
                Me.dvField = value
            End Set
        End Property

        ''' <summary>
        ''' Set automatically when a DV element is read; must be set by hand after assigning DV for
        ''' DV to be written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DVSpecified() As Boolean
            Get
                Return Me.dvFieldSpecified
            End Get
            Set
                Me.dvFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property DZ() As Date
            Get
                Return Me.dzField
            End Get
            Set
                Me.dzField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DZSpecified() As Boolean
            Get
                Return Me.dzFieldSpecified
            End Get
            Set
                Me.dzFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' A single PF element; additional ones belong in Doplnujici_PF.
        ''' </summary>
        Public Property PF() As pravni_forma
            Get
                Return Me.pfField
            End Get
            Set
                Me.pfField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as one Doplnujici_PF wrapper with a PF child per item. Example: two items
        ''' produce one wrapper holding two PF elements. IsNullable False means Nothing items are
        ''' skipped rather than written as nil elements, and a Nothing array omits the wrapper
        ''' entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("PF", IsNullable:=false)>  _
        Public Property Doplnujici_PF() As pravni_forma()
            Get
                Return Me.doplnujici_PFField
            End Get
            Set
                Me.doplnujici_PFField = value
            End Set
        End Property

        ''' <summary>
        ''' Element named AD holding an adresa_dorucovaci.
        ''' </summary>
        Public Property AD() As adresa_dorucovaci
            Get
                Return Me.adField
            End Get
            Set
                Me.adField = value
            End Set
        End Property

        ''' <summary>
        ''' AA and Adr_puv share the type adresa_ARES, but they are written as different elements,
        ''' AA and Adr_puv.
        ''' </summary>
        Public Property AA() As adresa_ARES
            Get
                Return Me.aaField
            End Get
            Set
                Me.aaField = value
            End Set
        End Property

        Public Property Adr_puv() As adresa_ARES
            Get
                Return Me.adr_puvField
            End Get
            Set
                Me.adr_puvField = value
            End Set
        End Property

        ''' <summary>
        ''' Plain string element; Nothing omits it.
        ''' </summary>
        Public Property PSU() As String
            Get
                Return Me.pSUField
            End Get
            Set
                Me.pSUField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlElement on an array flattens it, so each item becomes its own ROR element directly
        ''' under vypis_basic. Example: three items produce three sibling ROR elements with no
        ''' enclosing element. On read, the repeated elements are collected back into this array.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ROR")>  _
        Public Property ROR() As registrace()
            Get
                Return Me.rORField
            End Get
            Set
                Me.rORField = value
            End Set
        End Property

        ''' <summary>
        ''' Flattened the same way as ROR: one RRZ element for each item.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("RRZ")>  _
        Public Property RRZ() As registrace_RZP()
            Get
                Return Me.rRZField
            End Get
            Set
                Me.rRZField = value
            End Set
        End Property

        ''' <summary>
        ''' A single optional child element; there is no Specified flag because it is a reference
        ''' type and Nothing marks it absent.
        ''' </summary>
        Public Property SCEU() As stav_subjektu_ceu
            Get
                Return Me.sCEUField
            End Get
            Set
                Me.sCEUField = value
            End Set
        End Property

        Public Property KPP() As kategorie_poctu_pracovniku
            Get
                Return Me.kPPField
            End Get
            Set
                Me.kPPField = value
            End Set
        End Property

        ''' <summary>
        ''' Flattened: each okec item is written as a separate OKECE element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("OKECE")>  _
        Public Property OKECE() As okec()
            Get
                Return Me.oKECEField
            End Get
            Set
                Me.oKECEField = value
            End Set
        End Property

        ''' <summary>
        ''' Flattened: each nace item is written as a separate Nace element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Nace")>  _
        Public Property Nace() As nace()
            Get
                Return Me.naceField
            End Get
            Set
                Me.naceField = value
            End Set
        End Property

        ''' <summary>
        ''' Wrapped: one PPI element holds a PP child for each texty item, and Nothing items are
        ''' skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("PP", IsNullable:=false)>  _
        Public Property PPI() As texty()
            Get
                Return Me.pPIField
            End Get
            Set
                Me.pPIField = value
            End Set
        End Property

        ''' <summary>
        ''' Wrapped: one Obory_cinnosti element holds an Obor_cinnosti child for each item.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("Obor_cinnosti", IsNullable:=false)>  _
        Public Property Obory_cinnosti() As obor_cinnosti()
            Get
                Return Me.obory_cinnostiField
            End Get
            Set
                Me.obory_cinnostiField = value
            End Set
        End Property

        ''' <summary>
        ''' Needed by XmlSerializer and COM; the array members start as Nothing, not as empty
        ''' arrays.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class

    ''' <summary>
    ''' A header record of string and date or time elements. As in the other classes, each date or
    ''' time member has a Specified flag that controls whether it is written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClass("2E3C6B42-03A4-4A5D-A34A-CD6F1CC28763", "F96B00F4-B7E8-4DBB-B6B9-B43A7F241BD0", "727969F7-0683-4253-9859-1B8BD10DCA64")>  _
    Public Class uvod

        ''' <summary>
        ''' Must match the GUIDs in the ComClass attribute on uvod.
        ''' </summary>
        Public Const ClassId As String = "2E3C6B42-03A4-4A5D-A34A-CD6F1CC28763"
        Public Const InterfaceId As String = "F96B00F4-B7E8-4DBB-B6B9-B43A7F241BD0"
        Public Const EventsId As String = "727969F7-0683-4253-9859-1B8BD10DCA64"

        ''' <summary>
        ''' String element; omitted when Nothing.
        ''' </summary>
        Private ndField As String

        Private aDBField As Date

        Private aDBFieldSpecified As Boolean

        Private dVYField As Date

        Private dVYFieldSpecified As Boolean

        ''' <summary>
        ''' Holds only a time of day, but it is stored in a Date, so the date part it carries is
        ''' meaningless.
        ''' </summary>
        Private cASField As Date

        Private cASFieldSpecified As Boolean

        Private tvField As String

        Private pDPField As Date

        Private pDPFieldSpecified As Boolean

        Private typ_odkazuField As String

        Private typ_odpovediField As String

        Public Property ND() As String
            Get
                Return Me.ndField
            End Get
            Set
                Me.ndField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only element, written only while ADBSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property ADB() As Date
            Get
                Return Me.aDBField
            End Get
            Set
                Me.aDBField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ADBSpecified() As Boolean
            Get
                Return Me.aDBFieldSpecified
            End Get
            Set
                Me.aDBFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property DVY() As Date
            Get
                Return Me.dVYField
            End Get
            Set
                Me.dVYField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DVYSpecified() As Boolean
            Get
                Return Me.dVYFieldSpecified
            End Get
            Set
                Me.dVYFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' DataType "time" writes only the time-of-day portion and ignores the date part of the
        ''' value; reading fills in a date that should not be used.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="time")>  _
        Public Property CAS() As Date
            Get
                Return Me.cASField
            End Get
            Set
                Me.cASField = value
            End Set
        End Property

        ''' <summary>
        ''' Must be True for CAS to appear in the output, and is set when a CAS element is read.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property CASSpecified() As Boolean
            Get
                Return Me.cASFieldSpecified
            End Get
            Set
                Me.cASFieldSpecified = value
            End Set
        End Property

        Public Property TV() As String
            Get
                Return Me.tvField
            End Get
            Set
                Me.tvField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only element, gated by PDPSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property PDP() As Date
            Get
                Return Me.pDPField
            End Get
            Set
                Me.pDPField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PDPSpecified() As Boolean
            Get
                Return Me.pDPFieldSpecified
            End Get
            Set
                Me.pDPFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Free string element; no set of allowed values is enforced here.
        ''' </summary>
        Public Property Typ_odkazu() As String
            Get
                Return Me.typ_odkazuField
            End Get
            Set
                Me.typ_odkazuField = value
            End Set
        End Property

        Public Property Typ_odpovedi() As String
            Get
                Return Me.typ_odpovediField
            End Get
            Set
                Me.typ_odpovediField = value
            End Set
        End Property

        ''' <summary>
        ''' Public and parameterless so that XmlSerializer and COM clients can create a uvod.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
    End Class

End Namespace
