' Holds the detail record carried in a DetailEsu response, one property per child element, and
' XmlSerializer fills it in on read. Hyphenated XML names are mapped through XmlElement
' attributes, while properties given no name use their own name as the element name. Several
' value-type members have a companion ...Specified Boolean. The serializer writes such an element
' only when its flag is True, and on read it sets the flag when the element is present. Members
' marked IsNullable may arrive as xsi:nil and then hold Nothing.
Option Strict Off
Option Explicit On

Imports System
Imports System.Diagnostics
Imports System.Xml.Serialization

Namespace WsGin.DetailEsu.Response
    
    ''' <summary>
    ''' There is no XmlRoot here, so the class appears only nested inside a parent element.
    ''' AnonymousType stops the serializer from writing an xsi:type name for it.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/gin/esu/detail-esu/response/v_1.0.0.0")>  _
    Public Class XrgDetailesu
        
        ''' <summary>
        ''' Backing fields, one per property. Each ...FieldSpecified field that sits beside a value
        ''' field is the presence flag for that element.
        ''' </summary>
        Private typesuField As XrgDetailesuTypesu
        
        Private nazevField As String
        
        Private zkratkaField As String
        
        Private poznamkaField As String
        
        Private verifikaceField As XrgDetailesuVerifikace
        
        ''' <summary>
        ''' Starts False, so a new instance omits Verifikace until the flag is raised.
        ''' </summary>
        Private verifikaceFieldSpecified As Boolean
        
        Private statField As String
        
        Private pscField As String
        
        Private obecField As String
        
        Private castobceField As String
        
        Private uliceField As String
        
        Private cisloorientacniField As String
        
        Private cislopopisneField As String
        
        Private koduiradrField As String
        
        Private poboxField As String
        
        Private telefonField As String
        
        Private emailField As String
        
        Private faxField As String
        
        Private obchodnijmenoField As String
        
        Private typorganizaceField As String
        
        Private icoField As String
        
        Private dicField As String
        
        Private rodnecisloField As String
        
        Private jmenoField As String
        
        Private prijmeniField As String
        
        Private titulpredField As String
        
        Private titulzaField As String
        
        Private esutxtField As String
        
        Private radekobalky0Field As String
        
        Private radekobalky1Field As String
        
        Private radekobalky2Field As String
        
        Private radekobalky3Field As String
        
        Private radekobalky4Field As String
        
        Private radekobalky5Field As String
        
        Private radekobalky6Field As String
        
        Private radekobalky7Field As String
        
        Private platcedphField As XrgDetailesuPlatcedph
        
        Private platcedphFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Date with no presence flag: a fresh instance holds the default Date value, and that
        ''' value is sent unless the caller replaces it.
        ''' </summary>
        Private datumzmenyField As Date
        
        Private aktivitaField As XrgDetailesuAktivita
        
        Private idaktualniverzeesuField As String
        
        Private priznakumrtiField As Short
        
        Private priznakumrtiFieldSpecified As Boolean
        
        ''' <summary>
        ''' A nullable Date together with its flag gives three states: element absent (flag False),
        ''' element sent as xsi:nil (flag True, Nothing), or element sent with a value.
        ''' </summary>
        Private datumnarozeniField As Global.System.Nullable(Of Date)
        
        Private datumnarozeniFieldSpecified As Boolean
        
        Private datumumrtiField As Global.System.Nullable(Of Date)
        
        Private datumumrtiFieldSpecified As Boolean
        
        Private osobnicisloField As String
        
        Private urovenpristupuField As Short
        
        Private urovenpristupuFieldSpecified As Boolean
        
        Private rodneprijmeniField As String
        
        Private urlField As String
        
        Private iddatschrankyField As String
        
        Private typadrField As Short
        
        Private typadrtxtField As String
        
        Private idesuhlavniField As String
        
        ''' <summary>
        ''' Typ-esu has no Specified companion, so no flag gates it; whether it is written depends
        ''' only on the value the field holds.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Typ-esu")>  _
        Public Property Typesu() As XrgDetailesuTypesu
            Get
                Return Me.typesuField
            End Get
            Set
                Me.typesuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' No XmlElement attribute, so the element name is the property name Nazev in the class
        ''' namespace. A Nothing string leaves the element out.
        ''' </summary>
        Public Property Nazev() As String
            Get
                Return Me.nazevField
            End Get
            Set
                Me.nazevField = value
            End Set
        End Property
        
        Public Property Zkratka() As String
            Get
                Return Me.zkratkaField
            End Get
            Set
                Me.zkratkaField = value
            End Set
        End Property
        
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written only when VerifikaceSpecified is True. Assigning this property does not raise
        ''' the flag, so a value set without the flag is not sent.
        ''' </summary>
        Public Property Verifikace() As XrgDetailesuVerifikace
            Get
                Return Me.verifikaceField
            End Get
            Set
                Me.verifikaceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps the flag itself out of the XML. The serializer pairs it with Verifikace
        ''' by name, so renaming either property breaks the link.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VerifikaceSpecified() As Boolean
            Get
                Return Me.verifikaceFieldSpecified
            End Get
            Set
                Me.verifikaceFieldSpecified = value
            End Set
        End Property
        
        Public Property Stat() As String
            Get
                Return Me.statField
            End Get
            Set
                Me.statField = value
            End Set
        End Property
        
        Public Property Psc() As String
            Get
                Return Me.pscField
            End Get
            Set
                Me.pscField = value
            End Set
        End Property
        
        Public Property Obec() As String
            Get
                Return Me.obecField
            End Get
            Set
                Me.obecField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Hyphenated names such as Cast-obce cannot be VB identifiers, so the XML name is given
        ''' explicitly. Changing this string changes the wire format, while renaming the property
        ''' does not.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Cast-obce")>  _
        Public Property Castobce() As String
            Get
                Return Me.castobceField
            End Get
            Set
                Me.castobceField = value
            End Set
        End Property
        
        Public Property Ulice() As String
            Get
                Return Me.uliceField
            End Get
            Set
                Me.uliceField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Cislo-orientacni")>  _
        Public Property Cisloorientacni() As String
            Get
                Return Me.cisloorientacniField
            End Get
            Set
                Me.cisloorientacniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Cislo-popisne")>  _
        Public Property Cislopopisne() As String
            Get
                Return Me.cislopopisneField
            End Get
            Set
                Me.cislopopisneField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Kod-uir-adr")>  _
        Public Property Koduiradr() As String
            Get
                Return Me.koduiradrField
            End Get
            Set
                Me.koduiradrField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Po-box")>  _
        Public Property Pobox() As String
            Get
                Return Me.poboxField
            End Get
            Set
                Me.poboxField = value
            End Set
        End Property
        
        Public Property Telefon() As String
            Get
                Return Me.telefonField
            End Get
            Set
                Me.telefonField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("E-mail")>  _
        Public Property Email() As String
            Get
                Return Me.emailField
            End Get
            Set
                Me.emailField = value
            End Set
        End Property
        
        Public Property Fax() As String
            Get
                Return Me.faxField
            End Get
            Set
                Me.faxField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Obchodni-jmeno")>  _
        Public Property Obchodnijmeno() As String
            Get
                Return Me.obchodnijmenoField
            End Get
            Set
                Me.obchodnijmenoField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Typ-organizace")>  _
        Public Property Typorganizace() As String
            Get
                Return Me.typorganizaceField
            End Get
            Set
                Me.typorganizaceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Ico and Dic carry no attribute, so like Nazev they use the property name verbatim. The
        ''' match is case-sensitive, so an element spelled with different casing is not read into
        ''' them.
        ''' </summary>
        Public Property Ico() As String
            Get
                Return Me.icoField
            End Get
            Set
                Me.icoField = value
            End Set
        End Property
        
        Public Property Dic() As String
            Get
                Return Me.dicField
            End Get
            Set
                Me.dicField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Rodne-cislo")>  _
        Public Property Rodnecislo() As String
            Get
                Return Me.rodnecisloField
            End Get
            Set
                Me.rodnecisloField = value
            End Set
        End Property
        
        Public Property Jmeno() As String
            Get
                Return Me.jmenoField
            End Get
            Set
                Me.jmenoField = value
            End Set
        End Property
        
        Public Property Prijmeni() As String
            Get
                Return Me.prijmeniField
            End Get
            Set
                Me.prijmeniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Titul-pred")>  _
        Public Property Titulpred() As String
            Get
                Return Me.titulpredField
            End Get
            Set
                Me.titulpredField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Titul-za")>  _
        Public Property Titulza() As String
            Get
                Return Me.titulzaField
            End Get
            Set
                Me.titulzaField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Esu-txt")>  _
        Public Property Esutxt() As String
            Get
                Return Me.esutxtField
            End Get
            Set
                Me.esutxtField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Radek-obalky0 through Radek-obalky7 are eight separate elements, not an array. Each is
        ''' read and written on its own, and an unused one stays Nothing and is omitted.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky0")>  _
        Public Property Radekobalky0() As String
            Get
                Return Me.radekobalky0Field
            End Get
            Set
                Me.radekobalky0Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky1")>  _
        Public Property Radekobalky1() As String
            Get
                Return Me.radekobalky1Field
            End Get
            Set
                Me.radekobalky1Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky2")>  _
        Public Property Radekobalky2() As String
            Get
                Return Me.radekobalky2Field
            End Get
            Set
                Me.radekobalky2Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky3")>  _
        Public Property Radekobalky3() As String
            Get
                Return Me.radekobalky3Field
            End Get
            Set
                Me.radekobalky3Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky4")>  _
        Public Property Radekobalky4() As String
            Get
                Return Me.radekobalky4Field
            End Get
            Set
                Me.radekobalky4Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky5")>  _
        Public Property Radekobalky5() As String
            Get
                Return Me.radekobalky5Field
            End Get
            Set
                Me.radekobalky5Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky6")>  _
        Public Property Radekobalky6() As String
            Get
                Return Me.radekobalky6Field
            End Get
            Set
                Me.radekobalky6Field = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Radek-obalky7")>  _
        Public Property Radekobalky7() As String
            Get
                Return Me.radekobalky7Field
            End Get
            Set
                Me.radekobalky7Field = value
            End Set
        End Property
        
        ''' <summary>
        ''' Follows the same presence rule as Verifikace: Platce-dph is written only when
        ''' PlatcedphSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Platce-dph")>  _
        Public Property Platcedph() As XrgDetailesuPlatcedph
            Get
                Return Me.platcedphField
            End Get
            Set
                Me.platcedphField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Set this to True together with Platcedph. On read the serializer raises it when
        ''' Platce-dph is present, so check it before trusting the Platcedph value.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PlatcedphSpecified() As Boolean
            Get
                Return Me.platcedphFieldSpecified
            End Get
            Set
                Me.platcedphFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' No Specified flag, so this Date is written on every serialization, and an unset value
        ''' goes out as the default Date. It uses the default dateTime format, so the time of day is
        ''' kept.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny")>  _
        Public Property Datumzmeny() As Date
            Get
                Return Me.datumzmenyField
            End Get
            Set
                Me.datumzmenyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Aktivita has neither an XmlElement name nor a Specified flag. The element is named after
        ''' the property, and no flag gates it.
        ''' </summary>
        Public Property Aktivita() As XrgDetailesuAktivita
            Get
                Return Me.aktivitaField
            End Get
            Set
                Me.aktivitaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' IsNullable True changes what Nothing means. Instead of omitting Id-aktualni-verze-esu,
        ''' the serializer writes the element with xsi:nil and reads such an element back as
        ''' Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-aktualni-verze-esu", IsNullable:=true)>  _
        Public Property Idaktualniverzeesu() As String
            Get
                Return Me.idaktualniverzeesuField
            End Get
            Set
                Me.idaktualniverzeesuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Priznak-umrti is a Short gated by PriznakumrtiSpecified. A value of 0 with the flag
        ''' False means the element was absent, not that it carried 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-umrti")>  _
        Public Property Priznakumrti() As Short
            Get
                Return Me.priznakumrtiField
            End Get
            Set
                Me.priznakumrtiField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PriznakumrtiSpecified() As Boolean
            Get
                Return Me.priznakumrtiFieldSpecified
            End Get
            Set
                Me.priznakumrtiFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' A nullable Date with IsNullable and a flag. With DatumnarozeniSpecified False nothing is
        ''' written; with it True, Nothing is written as xsi:nil and a value as a full dateTime.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-narozeni", IsNullable:=true)>  _
        Public Property Datumnarozeni() As Global.System.Nullable(Of Date)
            Get
                Return Me.datumnarozeniField
            End Get
            Set
                Me.datumnarozeniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatumnarozeniSpecified() As Boolean
            Get
                Return Me.datumnarozeniFieldSpecified
            End Get
            Set
                Me.datumnarozeniFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Datum-umrti follows the same three-state rule as Datum-narozeni, through
        ''' DatumumrtiSpecified.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-umrti", IsNullable:=true)>  _
        Public Property Datumumrti() As Global.System.Nullable(Of Date)
            Get
                Return Me.datumumrtiField
            End Get
            Set
                Me.datumumrtiField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatumumrtiSpecified() As Boolean
            Get
                Return Me.datumumrtiFieldSpecified
            End Get
            Set
                Me.datumumrtiFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Osobni-cislo, Rodne-prijmeni and Id-dat-schranky are nullable strings. Nothing produces
        ''' an element with xsi:nil and an empty string produces an empty element, so the two stay
        ''' distinct on the wire.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Osobni-cislo", IsNullable:=true)>  _
        Public Property Osobnicislo() As String
            Get
                Return Me.osobnicisloField
            End Get
            Set
                Me.osobnicisloField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Uroven-pristupu uses the same Short-plus-flag pattern as Priznak-umrti, so check
        ''' UrovenpristupuSpecified before treating 0 as a received value.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Uroven-pristupu")>  _
        Public Property Urovenpristupu() As Short
            Get
                Return Me.urovenpristupuField
            End Get
            Set
                Me.urovenpristupuField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property UrovenpristupuSpecified() As Boolean
            Get
                Return Me.urovenpristupuFieldSpecified
            End Get
            Set
                Me.urovenpristupuFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Rodne-prijmeni", IsNullable:=true)>  _
        Public Property Rodneprijmeni() As String
            Get
                Return Me.rodneprijmeniField
            End Get
            Set
                Me.rodneprijmeniField = value
            End Set
        End Property
        
        ''' <summary>
        ''' An XmlElement with no name keeps the element called Url, and IsNullable makes a Nothing
        ''' value go out as xsi:nil instead of being dropped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Url() As String
            Get
                Return Me.urlField
            End Get
            Set
                Me.urlField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute("Id-dat-schranky", IsNullable:=true)>  _
        Public Property Iddatschranky() As String
            Get
                Return Me.iddatschrankyField
            End Get
            Set
                Me.iddatschrankyField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typ-adr is a Short with no Specified flag, so it is written on every serialization and
        ''' an unset value goes out as 0. On read, an absent element also leaves 0, which cannot be
        ''' told apart from a received 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Typ-adr")>  _
        Public Property Typadr() As Short
            Get
                Return Me.typadrField
            End Get
            Set
                Me.typadrField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Typ-adr-txt is a plain string element, so, unlike the nullable members, a Nothing value
        ''' is omitted rather than written as xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Typ-adr-txt")>  _
        Public Property Typadrtxt() As String
            Get
                Return Me.typadrtxtField
            End Get
            Set
                Me.typadrtxtField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Nullable like Id-aktualni-verze-esu, so Nothing round-trips as an xsi:nil element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-esu-hlavni", IsNullable:=true)>  _
        Public Property Idesuhlavni() As String
            Get
                Return Me.idesuhlavniField
            End Get
            Set
                Me.idesuhlavniField = value
            End Set
        End Property
    End Class
    
End Namespace
