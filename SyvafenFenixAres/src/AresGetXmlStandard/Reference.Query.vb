' Defines the data classes that XmlSerializer turns into XML elements and reads back. dotaz and
' klicove_polozky share one XML namespace, chybova_odpoved has a second and adresa_UIR a third, so
' an element is only recognised when its namespace matches the class's XmlTypeAttribute. A dotaz
' holds its klicove_polozky by reference, and the serializer writes that object as a nested
' element. Each property's name becomes its element name, so renaming a property changes the XML
' it produces and accepts. Each class also carries ComClassAttribute with fixed identifiers, which
' exposes it to COM clients.
Imports System.ComponentModel
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AresGetXmlStandard
    
    ''' <summary>
    ''' Serializable holder for the dotaz fields. The serializer writes each public property as a
    ''' child element. Optional value-type fields are paired with a Specified flag, and four fields
    ''' carry defaults that let the serializer leave out unchanged values. The implicit
    ''' parameterless constructor is what both XmlSerializer and COM use to create an instance.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute(dotaz.ClassId, dotaz.InterfaceId, dotaz.EventsId)>  _
    Public Class dotaz
        
        ''' <summary>
        ''' These three GUID strings feed ComClassAttribute as the class, interface and events
        ''' identifiers. Changing any of them breaks COM clients that were built or registered
        ''' against the old values.
        ''' </summary>
        Public Const ClassId As String = "05FF13E5-CF87-4494-99FA-EFBC5F4E62D5"
        
        Public Const InterfaceId As String = "2F8C4F08-B586-494e-A8B1-BCE7A75A2718"
        
        Public Const EventsId As String = "C8B3CEF5-44C7-4709-8A0C-1F28FE4F5AFB"
        
        ''' <summary>
        ''' This field has no Specified companion and no default attribute, so it is always written,
        ''' even when it is zero.
        ''' </summary>
        Private pomocne_IDField As Integer
        
        ''' <summary>
        ''' An enum value is always serialized. A dotaz whose Typ_vyhledani was never set therefore
        ''' sends the enum's zero value rather than leaving the element out.
        ''' </summary>
        Private typ_vyhledaniField As ares_vyber_typ
        
        ''' <summary>
        ''' When this reference is Nothing, the nested element is omitted entirely.
        ''' </summary>
        Private klicove_polozkyField As klicove_polozky
        
        Private nazev_obceField As String
        
        ''' <summary>
        ''' This value is only written when pravni_formaFieldSpecified is True. Otherwise a zero
        ''' here would be indistinguishable from "not given".
        ''' </summary>
        Private pravni_formaField As Short
        
        Private pravni_formaFieldSpecified As Boolean
        
        ''' <summary>
        ''' Like pravni_forma, this date is only emitted when its Specified flag is set. Setting the
        ''' date alone is not enough.
        ''' </summary>
        Private datum_platnostiField As Date
        
        Private datum_platnostiFieldSpecified As Boolean
        
        Private typ_registruField As typ_registru
        
        ''' <summary>
        ''' These initial values must equal the DefaultValueAttribute values on the matching
        ''' properties. The serializer skips a property whose current value equals its attribute
        ''' default, and an absent element leaves the initializer value in place on read. If the two
        ''' disagree, a value could be silently dropped or come back changed.
        ''' </summary>
        Private max_pocetField As Integer = 10
        
        Private diakritikaField As Boolean = True
        
        Private aktivniField As Boolean = True
        
        Private adr_puvField As Boolean = False
        
        Public Property Pomocne_ID() As Integer
            Get
                Return Me.pomocne_IDField
            End Get
            Set
                Me.pomocne_IDField = value
            End Set
        End Property
        
        Public Property Typ_vyhledani() As ares_vyber_typ
            Get
                Return Me.typ_vyhledaniField
            End Get
            Set
                Me.typ_vyhledaniField = value
            End Set
        End Property
        
        Public Property Klicove_polozky() As klicove_polozky
            Get
                Return Me.klicove_polozkyField
            End Get
            Set
                Me.klicove_polozkyField = value
            End Set
        End Property
        
        Public Property Nazev_obce() As String
            Get
                Return Me.nazev_obceField
            End Get
            Set
                Me.nazev_obceField = value
            End Set
        End Property
        
        Public Property Pravni_forma() As Short
            Get
                Return Me.pravni_formaField
            End Get
            Set
                Me.pravni_formaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag from becoming an element of its own. XmlSerializer instead
        ''' consults it by the Specified naming pattern: it writes Pravni_forma only when the flag
        ''' is True, and sets the flag to True when it reads a Pravni_forma element.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Pravni_formaSpecified() As Boolean
            Get
                Return Me.pravni_formaFieldSpecified
            End Get
            Set
                Me.pravni_formaFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' DataType "date" makes the serializer write only the calendar date, so any time-of-day
        ''' part of the Date value is lost on the round trip.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property Datum_platnosti() As Date
            Get
                Return Me.datum_platnostiField
            End Get
            Set
                Me.datum_platnostiField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This flag works the same way as Pravni_formaSpecified, but for Datum_platnosti.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Datum_platnostiSpecified() As Boolean
            Get
                Return Me.datum_platnostiFieldSpecified
            End Get
            Set
                Me.datum_platnostiFieldSpecified = value
            End Set
        End Property
        
        Public Property Typ_registru() As typ_registru
            Get
                Return Me.typ_registruField
            End Get
            Set
                Me.typ_registruField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Because of this attribute, a Max_pocet of 10 is not written at all. Setting it to 25,
        ''' for example, makes the element appear with 25. A reader that finds no element keeps the
        ''' field's initial 10.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(10)>  _
        Public Property Max_pocet() As Integer
            Get
                Return Me.max_pocetField
            End Get
            Set
                Me.max_pocetField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Diakritika is written only when it is False, since True matches the default and is
        ''' therefore omitted.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(True)>  _
        Public Property Diakritika() As Boolean
            Get
                Return Me.diakritikaField
            End Get
            Set
                Me.diakritikaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Aktivni follows the same rule: it is omitted at True and written only when set to False.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(True)>  _
        Public Property Aktivni() As Boolean
            Get
                Return Me.aktivniField
            End Get
            Set
                Me.aktivniField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Adr_puv is the reverse case: the element appears only once the property is set to True.
        ''' </summary>
        <System.ComponentModel.DefaultValueAttribute(False)>  _
        Public Property Adr_puv() As Boolean
            Get
                Return Me.adr_puvField
            End Get
            Set
                Me.adr_puvField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' This class is nested inside dotaz as its Klicove_polozky element and uses the same XML
    ''' namespace as dotaz. All three fields are strings, so any of them left as Nothing is simply
    ''' not written.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute(klicove_polozky.ClassId, klicove_polozky.InterfaceId, klicove_polozky.EventsId)>  _
    Public Class klicove_polozky
        
        Public Const ClassId As String = "B454365B-2B47-48ef-B825-67A8FD02EA06"
        
        Public Const InterfaceId As String = "DD63C766-9FA6-4504-A1EA-4AC74E4095AE"
        
        Public Const EventsId As String = "FE79198E-B33E-4dd1-90AC-ECED1285BD37"
        
        Private iCOField As String
        
        Private rodne_cisloField As String
        
        Private obchodni_firmaField As String
        
        ''' <summary>
        ''' This explicit parameterless constructor is needed both for XmlSerializer to create
        ''' instances while reading and for the COM class wrapper.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Property ICO() As String
            Get
                Return Me.iCOField
            End Get
            Set
                Me.iCOField = value
            End Set
        End Property
        
        Public Property Rodne_cislo() As String
            Get
                Return Me.rodne_cisloField
            End Get
            Set
                Me.rodne_cisloField = value
            End Set
        End Property
        
        Public Property Obchodni_firma() As String
            Get
                Return Me.obchodni_firmaField
            End Get
            Set
                Me.obchodni_firmaField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' This class is declared under a separate datatypes namespace. It holds the code and text of
    ''' an error reply, which the serializer fills in when it reads such an element.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.4"),  _
     Microsoft.VisualBasic.ComClassAttribute(chybova_odpoved.ClassId, chybova_odpoved.InterfaceId, chybova_odpoved.EventsId)>  _
    Public Class chybova_odpoved
        
        Public Const ClassId As String = "92E1D632-8C1B-4d95-A245-4C81D3958A28"
        
        Public Const InterfaceId As String = "2608D202-66E4-4b1b-9214-86451A0C011A"
        
        Public Const EventsId As String = "99C55CC5-80E2-44e9-B5EF-1C5E571E2320"
        
        Private faultcodeField As String
        
        Private faultstringField As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' The lowercase property names are used verbatim as element names. Changing their case
        ''' would stop the serializer from matching the incoming faultcode and faultstring elements.
        ''' </summary>
        Public Property faultcode() As String
            Get
                Return Me.faultcodeField
            End Get
            Set
                Me.faultcodeField = value
            End Set
        End Property
        
        Public Property faultstring() As String
            Get
                Return Me.faultstringField
            End Get
            Set
                Me.faultstringField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' This class is an address record with a separate namespace of its own. Most of its codes are
    ''' kept as strings, so their text, including any leading zeros, passes through unchanged. Only
    ''' the two house-number fields are numeric, and each of those is paired with a Specified flag.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/uvis_datatypes/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute(adresa_UIR.ClassId, adresa_UIR.InterfaceId, adresa_UIR.EventsId)>  _
    Public Class adresa_UIR
        
        Public Const ClassId As String = "0677B5FC-F027-4265-A80B-90089D0FCD5E"
        
        Public Const InterfaceId As String = "AF686BE5-5BC6-4360-A75E-C8406778868A"
        
        Public Const EventsId As String = "898AF747-4B86-42b6-AAD2-A4D116B2E192"
        
        Private kod_oblastiField As String
        
        Private kod_krajeField As String
        
        Private kod_okresuField As String
        
        Private kod_obceField As String
        
        Private kod_pobvodField As String
        
        Private kod_sobvodField As String
        
        Private kod_nobvodField As String
        
        Private kod_casti_obceField As String
        
        Private kod_mestske_castiField As String
        
        Private pSCField As String
        
        Private kod_uliceField As String
        
        ''' <summary>
        ''' Cislo_domovni is written only when cislo_domovniFieldSpecified is True. When such an
        ''' element is read, the flag is set to True, which lets a zero house number be told apart
        ''' from a missing one.
        ''' </summary>
        Private cislo_domovniField As Integer
        
        Private cislo_domovniFieldSpecified As Boolean
        
        ''' <summary>
        ''' SByte limits this value to the range -128 to 127. It is likewise emitted only when its
        ''' Specified flag is set.
        ''' </summary>
        Private typ_cislo_domovniField As SByte
        
        Private typ_cislo_domovniFieldSpecified As Boolean
        
        Private cislo_orientacniField As String
        
        Private pism_cislo_orientacniField As String
        
        Private kod_adresyField As String
        
        Private kod_objektuField As String
        
        Private pCDField As String
        
        Public Sub New()
            MyBase.New
        End Sub
        
        Public Property Kod_oblasti() As String
            Get
                Return Me.kod_oblastiField
            End Get
            Set
                Me.kod_oblastiField = value
            End Set
        End Property
        
        Public Property Kod_kraje() As String
            Get
                Return Me.kod_krajeField
            End Get
            Set
                Me.kod_krajeField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The element is typed as xs:integer but held in a String. The value is never converted
        ''' into a .NET number, so its digits are kept as text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>  _
        Public Property Kod_okresu() As String
            Get
                Return Me.kod_okresuField
            End Get
            Set
                Me.kod_okresuField = value
            End Set
        End Property
        
        Public Property Kod_obce() As String
            Get
                Return Me.kod_obceField
            End Get
            Set
                Me.kod_obceField = value
            End Set
        End Property
        
        Public Property Kod_pobvod() As String
            Get
                Return Me.kod_pobvodField
            End Get
            Set
                Me.kod_pobvodField = value
            End Set
        End Property
        
        Public Property Kod_sobvod() As String
            Get
                Return Me.kod_sobvodField
            End Get
            Set
                Me.kod_sobvodField = value
            End Set
        End Property
        
        Public Property Kod_nobvod() As String
            Get
                Return Me.kod_nobvodField
            End Get
            Set
                Me.kod_nobvodField = value
            End Set
        End Property
        
        Public Property Kod_casti_obce() As String
            Get
                Return Me.kod_casti_obceField
            End Get
            Set
                Me.kod_casti_obceField = value
            End Set
        End Property
        
        Public Property Kod_mestske_casti() As String
            Get
                Return Me.kod_mestske_castiField
            End Get
            Set
                Me.kod_mestske_castiField = value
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
        
        Public Property Kod_ulice() As String
            Get
                Return Me.kod_uliceField
            End Get
            Set
                Me.kod_uliceField = value
            End Set
        End Property
        
        Public Property Cislo_domovni() As Integer
            Get
                Return Me.cislo_domovniField
            End Get
            Set
                Me.cislo_domovniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Cislo_domovniSpecified() As Boolean
            Get
                Return Me.cislo_domovniFieldSpecified
            End Get
            Set
                Me.cislo_domovniFieldSpecified = value
            End Set
        End Property
        
        Public Property Typ_cislo_domovni() As SByte
            Get
                Return Me.typ_cislo_domovniField
            End Get
            Set
                Me.typ_cislo_domovniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property Typ_cislo_domovniSpecified() As Boolean
            Get
                Return Me.typ_cislo_domovniFieldSpecified
            End Get
            Set
                Me.typ_cislo_domovniFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike Cislo_domovni, this number is a String with no Specified flag. It is left out
        ''' when it is Nothing, and its letter suffix is kept in a separate string field.
        ''' </summary>
        Public Property Cislo_orientacni() As String
            Get
                Return Me.cislo_orientacniField
            End Get
            Set
                Me.cislo_orientacniField = value
            End Set
        End Property
        
        Public Property Pism_cislo_orientacni() As String
            Get
                Return Me.pism_cislo_orientacniField
            End Get
            Set
                Me.pism_cislo_orientacniField = value
            End Set
        End Property
        
        Public Property Kod_adresy() As String
            Get
                Return Me.kod_adresyField
            End Get
            Set
                Me.kod_adresyField = value
            End Set
        End Property
        
        Public Property Kod_objektu() As String
            Get
                Return Me.kod_objektuField
            End Get
            Set
                Me.kod_objektuField = value
            End Set
        End Property
        
        Public Property PCD() As String
            Get
                Return Me.pCDField
            End Get
            Set
                Me.pCDField = value
            End Set
        End Property
    End Class
End Namespace
