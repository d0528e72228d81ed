' Seven serializable classes describe the elements of one document-detail response namespace, so
' that the .NET XmlSerializer can read a response into objects and write objects back out as XML.
' Each class is a flat set of private backing fields behind public properties, with no logic of
' its own. The serializer reaches the data only through the properties, and their attributes set
' the XML element names, the data types, and how an absent value is handled. Three conventions
' recur: Specified flags for value-type members, IsNullable for members written as xsi:nil, and
' DataType "integer" or "date" for text and date-only values. The classes share only the
' Idsubjektuintext type and the enum types named after them.
Imports System.Xml.Serialization

Namespace WsGin.DetailDokumentu.Response

    ''' <summary>
    ''' Serializable allows runtime serialization as well as XML. The XmlType attribute marks this
    ''' as an anonymous schema type, so it is matched by its element's position inside the parent,
    ''' not by a type name. Its child elements are read and written in the namespace URI given here,
    ''' so a response whose elements use a different URI will not bind to these properties.
    ''' DebuggerStepThrough makes the debugger step over these plain accessors.
    ''' </summary>
    <Serializable()> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")> _
    Public Class XrgSsldokument

        ''' <summary>
        ''' Backing field for the required Id-dokumentu element. Its attribute has no IsNullable, so
        ''' a Nothing value leaves the element out on write instead of writing xsi:nil.
        ''' </summary>
        Private iddokumentuField As Idsubjektuintext

        ''' <summary>
        ''' Backing fields from here down are reached only through their properties. The serializer
        ''' never touches private fields directly, so a field without a public property is invisible
        ''' to the XML.
        ''' </summary>
        Private idspisovehoplanuField As String

        Private idspisovehoznakuField As String

        Private skartacniznakField As String

        ''' <summary>
        ''' Held as String even though the element is typed as an XML integer. The XmlSerializer
        ''' maps xs:integer to String because the schema type has no size limit.
        ''' </summary>
        Private skartacnilhutaField As String

        ''' <summary>
        ''' Enum values can never be Nothing, so the serializer cannot tell "absent" from the enum's
        ''' default on its own. The Specified field that follows carries that information.
        ''' </summary>
        Private pristupField As XrgSsldokumentPristup

        ''' <summary>
        ''' False by default, so Pristup is not written until a caller sets this to True. After a
        ''' read, it is True only if the element was present.
        ''' </summary>
        Private pristupFieldSpecified As Boolean

        Private vecpodrobneField As String

        Private poznamkaField As String

        ''' <summary>
        ''' Unlike Pocetpriloh and the other counts, this count carries no integer DataType. It is
        ''' therefore handled as free text with no numeric meaning attached.
        ''' </summary>
        Private pocetlistuField As String

        Private pocetprilohField As String

        Private pocetstranField As String

        Private pocetkopiiField As String

        Private pocetlistuprilohField As String

        Private idumisteniField As String

        Private umisteniField As String

        ''' <summary>
        ''' Optional reference-type element. Its property is nullable, so Nothing is written out
        ''' explicitly rather than omitted.
        ''' </summary>
        Private idfunkceresiteleField As Idsubjektuintext

        ''' <summary>
        ''' Nullable(Of Date) together with a Specified flag gives two separate switches: one says
        ''' whether the element appears at all, the other whether it appears with a date or as nil.
        ''' </summary>
        Private datumulozeniField As System.Nullable(Of Date)

        Private datumulozeniFieldSpecified As Boolean

        Private datumpravnimociField As System.Nullable(Of Date)

        Private datumpravnimociFieldSpecified As Boolean

        ''' <summary>
        ''' The attribute maps the hyphenated XML name to this property. Renaming the property does
        ''' not change the XML, but editing the string does. With no IsNullable, Nothing simply
        ''' omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")> _
        Public Property Iddokumentu() As Idsubjektuintext
            Get
                Return Me.iddokumentuField
            End Get
            Set(value As Idsubjektuintext)
                Me.iddokumentuField = value
            End Set
        End Property

        ''' <summary>
        ''' IsNullable:=True writes a Nothing value as an empty element carrying xsi:nil="true"
        ''' rather than leaving it out. Reading such an element yields Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-planu", IsNullable:=True)> _
        Public Property Idspisovehoplanu() As String
            Get
                Return Me.idspisovehoplanuField
            End Get
            Set(value As String)
                Me.idspisovehoplanuField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Id-spisoveho-znaku", IsNullable:=True)> _
        Public Property Idspisovehoznaku() As String
            Get
                Return Me.idspisovehoznakuField
            End Get
            Set(value As String)
                Me.idspisovehoznakuField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Skartacni-znak", IsNullable:=True)> _
        Public Property Skartacniznak() As String
            Get
                Return Me.skartacniznakField
            End Get
            Set(value As String)
                Me.skartacniznakField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType integer keeps the value as the raw lexical text: "10" in the XML stays the
        ''' string "10" here. Callers must parse it themselves and decide what to do with text that
        ''' is not a number.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Skartacni-lhuta", DataType:="integer", IsNullable:=True)> _
        Public Property Skartacnilhuta() As String
            Get
                Return Me.skartacnilhutaField
            End Get
            Set(value As String)
                Me.skartacnilhutaField = value
            End Set
        End Property

        ''' <summary>
        ''' With no XmlElement attribute, the element name is the property name itself, in this
        ''' type's namespace. It is written only while PristupSpecified is True.
        ''' </summary>
        Public Property Pristup() As XrgSsldokumentPristup
            Get
                Return Me.pristupField
            End Get
            Set(value As XrgSsldokumentPristup)
                Me.pristupField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML itself. The serializer pairs it with Pristup by
        ''' the Specified suffix, so renaming either property breaks that link silently.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PristupSpecified() As Boolean
            Get
                Return Me.pristupFieldSpecified
            End Get
            Set(value As Boolean)
                Me.pristupFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' A nillable text element: Nothing is written as xsi:nil, and an empty string is written
        ''' as an empty element. The two stay distinguishable after a round trip.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Vec-podrobne", IsNullable:=True)> _
        Public Property Vecpodrobne() As String
            Get
                Return Me.vecpodrobneField
            End Get
            Set(value As String)
                Me.vecpodrobneField = value
            End Set
        End Property

        ''' <summary>
        ''' The attribute sets only IsNullable and no name, so the XML element keeps the property's
        ''' own name, Poznamka.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set(value As String)
                Me.poznamkaField = value
            End Set
        End Property

        ''' <summary>
        ''' Free text, not an integer type. A value such as "12a" is accepted here, whereas the
        ''' integer-typed counts below are meant to hold digits only.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-listu", IsNullable:=True)> _
        Public Property Pocetlistu() As String
            Get
                Return Me.pocetlistuField
            End Get
            Set(value As String)
                Me.pocetlistuField = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable integer text. If the count is Nothing, the element appears as xsi:nil;
        ''' otherwise its string is written unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-priloh", DataType:="integer", IsNullable:=True)> _
        Public Property Pocetpriloh() As String
            Get
                Return Me.pocetprilohField
            End Get
            Set(value As String)
                Me.pocetprilohField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Pocet-stran", DataType:="integer", IsNullable:=True)> _
        Public Property Pocetstran() As String
            Get
                Return Me.pocetstranField
            End Get
            Set(value As String)
                Me.pocetstranField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Pocet-kopii", DataType:="integer", IsNullable:=True)> _
        Public Property Pocetkopii() As String
            Get
                Return Me.pocetkopiiField
            End Get
            Set(value As String)
                Me.pocetkopiiField = value
            End Set
        End Property

        ''' <summary>
        ''' Like Pocetlistu, this has no integer DataType, so it holds any text the response
        ''' carries.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-listu-priloh", IsNullable:=True)> _
        Public Property Pocetlistupriloh() As String
            Get
                Return Me.pocetlistuprilohField
            End Get
            Set(value As String)
                Me.pocetlistuprilohField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Id-umisteni", IsNullable:=True)> _
        Public Property Idumisteni() As String
            Get
                Return Me.idumisteniField
            End Get
            Set(value As String)
                Me.idumisteniField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property Umisteni() As String
            Get
                Return Me.umisteniField
            End Get
            Set(value As String)
                Me.umisteniField = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable reference to an Idsubjektuintext. A response may send this element as nil,
        ''' which leaves the property as Nothing after reading.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-funkce-resitele", IsNullable:=True)> _
        Public Property Idfunkceresitele() As Idsubjektuintext
            Get
                Return Me.idfunkceresiteleField
            End Get
            Set(value As Idsubjektuintext)
                Me.idfunkceresiteleField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType date writes only the calendar date, so any time of day set here is dropped on
        ''' write. A value that was read back comes in at midnight. The element is written only
        ''' while DatumulozeniSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-ulozeni", DataType:="date", IsNullable:=True)> _
        Public Property Datumulozeni() As System.Nullable(Of Date)
            Get
                Return Me.datumulozeniField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumulozeniField = value
            End Set
        End Property

        ''' <summary>
        ''' Worked case: if Datumulozeni holds a date but this flag stays False, no element is
        ''' written. If the flag is True and the value is Nothing, the element is written as
        ''' xsi:nil. If both are set, the date is written.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumulozeniSpecified() As Boolean
            Get
                Return Me.datumulozeniFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumulozeniFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same date-only, flag-gated handling as Datumulozeni. A Nothing value with the flag True
        ''' is written as nil, not skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-pravni-moci", DataType:="date", IsNullable:=True)> _
        Public Property Datumpravnimoci() As System.Nullable(Of Date)
            Get
                Return Me.datumpravnimociField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumpravnimociField = value
            End Set
        End Property

        ''' <summary>
        ''' Set to True by the serializer whenever the element was present on read, including when
        ''' it was sent as nil.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumpravnimociSpecified() As Boolean
            Get
                Return Me.datumpravnimociFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumpravnimociFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Anonymous XML type for a file record in the same response namespace. Its required members
    ''' are the id, the register text, the year and the sequence number. The date members each pair
    ''' a Nullable(Of Date) with a Specified flag.
    ''' </summary>
    <Serializable()> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")> _
    Public Class XrgSslspis

        ''' <summary>
        ''' Required identifier. There is no IsNullable, so Nothing omits the element rather than
        ''' writing nil.
        ''' </summary>
        Private idspisuField As Idsubjektuintext

        Private idzpusobvyrizeniField As Idsubjektuintext

        Private poznamkakvyrizeniField As String

        ''' <summary>
        ''' The first of four optional dates in this class. Each is written only while its own
        ''' Specified flag is True, and each is date-only on the wire.
        ''' </summary>
        Private datumvyrizeniField As System.Nullable(Of Date)

        Private datumvyrizeniFieldSpecified As Boolean

        Private idfunkcevyrizovateleField As Idsubjektuintext

        Private idfunkceschvalovateleField As Idsubjektuintext

        Private datumuzavreniField As System.Nullable(Of Date)

        Private datumuzavreniFieldSpecified As Boolean

        Private idfunkceuzavirateleField As Idsubjektuintext

        Private datumpravnimociField As System.Nullable(Of Date)

        Private datumpravnimociFieldSpecified As Boolean

        Private datumvyrizenidoField As System.Nullable(Of Date)

        Private datumvyrizenidoFieldSpecified As Boolean

        Private denikspisuField As String

        ''' <summary>
        ''' A Short with no Specified flag, so the element is always written. An unset instance
        ''' writes 0. A year outside -32768 to 32767 fails to read.
        ''' </summary>
        Private rokspisuField As Short

        ''' <summary>
        ''' Sequence number kept as integer text, the same way as the Poradove-cislo members
        ''' elsewhere. It may exceed any fixed-size integer range.
        ''' </summary>
        Private poradovecislospisuField As String

        Private doplnekcjField As String

        ''' <summary>
        ''' Mapped to Id-spisu. It is written whenever it is not Nothing, in declaration order with
        ''' the other elements of this class.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-spisu")> _
        Public Property Idspisu() As Idsubjektuintext
            Get
                Return Me.idspisuField
            End Get
            Set(value As Idsubjektuintext)
                Me.idspisuField = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable reference: Nothing writes an xsi:nil element, while a set value writes the
        ''' Idsubjektuintext as a child element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-zpusob-vyrizeni", IsNullable:=True)> _
        Public Property Idzpusobvyrizeni() As Idsubjektuintext
            Get
                Return Me.idzpusobvyrizeniField
            End Get
            Set(value As Idsubjektuintext)
                Me.idzpusobvyrizeniField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Poznamka-k-vyrizeni", IsNullable:=True)> _
        Public Property Poznamkakvyrizeni() As String
            Get
                Return Me.poznamkakvyrizeniField
            End Get
            Set(value As String)
                Me.poznamkakvyrizeniField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only element gated by DatumvyrizeniSpecified. Setting the date alone is not enough
        ''' for it to be written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vyrizeni", DataType:="date", IsNullable:=True)> _
        Public Property Datumvyrizeni() As System.Nullable(Of Date)
            Get
                Return Me.datumvyrizeniField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvyrizeniField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps the flag out of the XML; the serializer reads and writes it only by
        ''' naming convention.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvyrizeniSpecified() As Boolean
            Get
                Return Me.datumvyrizeniFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvyrizeniFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Id-funkce-vyrizovatele", IsNullable:=True)> _
        Public Property Idfunkcevyrizovatele() As Idsubjektuintext
            Get
                Return Me.idfunkcevyrizovateleField
            End Get
            Set(value As Idsubjektuintext)
                Me.idfunkcevyrizovateleField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Id-funkce-schvalovatele", IsNullable:=True)> _
        Public Property Idfunkceschvalovatele() As Idsubjektuintext
            Get
                Return Me.idfunkceschvalovateleField
            End Get
            Set(value As Idsubjektuintext)
                Me.idfunkceschvalovateleField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only, nillable and flag-gated, exactly like Datumvyrizeni. Each date member has its
        ''' own independent flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-uzavreni", DataType:="date", IsNullable:=True)> _
        Public Property Datumuzavreni() As System.Nullable(Of Date)
            Get
                Return Me.datumuzavreniField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumuzavreniField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumuzavreniSpecified() As Boolean
            Get
                Return Me.datumuzavreniFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumuzavreniFieldSpecified = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Id-funkce-uzaviratele", IsNullable:=True)> _
        Public Property Idfunkceuzaviratele() As Idsubjektuintext
            Get
                Return Me.idfunkceuzavirateleField
            End Get
            Set(value As Idsubjektuintext)
                Me.idfunkceuzavirateleField = value
            End Set
        End Property

        ''' <summary>
        ''' Shares its element name with the Datum-pravni-moci in XrgSsldokument, but it belongs to
        ''' this type's own element, so the two never collide.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-pravni-moci", DataType:="date", IsNullable:=True)> _
        Public Property Datumpravnimoci() As System.Nullable(Of Date)
            Get
                Return Me.datumpravnimociField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumpravnimociField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumpravnimociSpecified() As Boolean
            Get
                Return Me.datumpravnimociFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumpravnimociFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Another flag-gated date. After a read, DatumvyrizenidoSpecified tells a present-but-nil
        ''' element apart from one that was missing entirely.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vyrizeni-do", DataType:="date", IsNullable:=True)> _
        Public Property Datumvyrizenido() As System.Nullable(Of Date)
            Get
                Return Me.datumvyrizenidoField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvyrizenidoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvyrizenidoSpecified() As Boolean
            Get
                Return Me.datumvyrizenidoFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvyrizenidoFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Required text with no IsNullable, so Nothing drops the element from the output.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Denik-spisu")> _
        Public Property Denikspisu() As String
            Get
                Return Me.denikspisuField
            End Get
            Set(value As String)
                Me.denikspisuField = value
            End Set
        End Property

        ''' <summary>
        ''' Always written because a Short has no Specified partner here. Callers must set it before
        ''' serializing, or 0 goes out.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Rok-spisu")> _
        Public Property Rokspisu() As Short
            Get
                Return Me.rokspisuField
            End Get
            Set(value As Short)
                Me.rokspisuField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer typed, but stored as text and not nillable. A Nothing value omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo-spisu", DataType:="integer")> _
        Public Property Poradovecislospisu() As String
            Get
                Return Me.poradovecislospisuField
            End Get
            Set(value As String)
                Me.poradovecislospisuField = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable text: Nothing becomes an xsi:nil element rather than a missing one.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Doplnek-cj", IsNullable:=True)> _
        Public Property Doplnekcj() As String
            Get
                Return Me.doplnekcjField
            End Get
            Set(value As String)
                Me.doplnekcjField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Anonymous XML type for one entry that links a file to a document placed in it. It carries
    ''' dates, a relation enum, an activity enum and an optional user ordinal.
    ''' </summary>
    <Serializable()> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")> _
    Public Class XrgSslobsahspis

        ''' <summary>
        ''' The two identifier fields are required elements. Both are omitted on write only if left
        ''' as Nothing.
        ''' </summary>
        Private idspisuField As Idsubjektuintext

        Private idvlozenehodokumentuField As Idsubjektuintext

        ''' <summary>
        ''' Nillable integer text for the entry's order, separate from the Short user ordinal
        ''' further down.
        ''' </summary>
        Private poradovecisloField As String

        Private datumvlozeniField As System.Nullable(Of Date)

        Private datumvlozeniFieldSpecified As Boolean

        Private datumvyjmutiField As System.Nullable(Of Date)

        Private datumvyjmutiFieldSpecified As Boolean

        ''' <summary>
        ''' Enum gated by VztahkespisuSpecified. Without the flag, the relation would be
        ''' indistinguishable from the enum's default value.
        ''' </summary>
        Private vztahkespisuField As XrgSslobsahspisVztahkespisu

        Private vztahkespisuFieldSpecified As Boolean

        ''' <summary>
        ''' Enum with no Specified partner, so it is always written. Unset, it holds the enum's
        ''' default value, and that value is what goes out.
        ''' </summary>
        Private aktivitaField As XrgSslobsahspisAktivita

        ''' <summary>
        ''' A Short paired with a flag, so a 0 that was really sent can be told apart from an absent
        ''' element.
        ''' </summary>
        Private poradovecislouzivField As Short

        Private poradovecislouzivFieldSpecified As Boolean

        Private poznamkaField As String

        ''' <summary>
        ''' Required identifier element, matched by the name Id-spisu inside this entry.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-spisu")> _
        Public Property Idspisu() As Idsubjektuintext
            Get
                Return Me.idspisuField
            End Get
            Set(value As Idsubjektuintext)
                Me.idspisuField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Id-vlozeneho-dokumentu")> _
        Public Property Idvlozenehodokumentu() As Idsubjektuintext
            Get
                Return Me.idvlozenehodokumentuField
            End Get
            Set(value As Idsubjektuintext)
                Me.idvlozenehodokumentuField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as xsi:nil when Nothing, because IsNullable is set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo", DataType:="integer", IsNullable:=True)> _
        Public Property Poradovecislo() As String
            Get
                Return Me.poradovecisloField
            End Get
            Set(value As String)
                Me.poradovecisloField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only and written only while DatumvlozeniSpecified is True. A nil element on read
        ''' leaves the value Nothing but sets the flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vlozeni", DataType:="date", IsNullable:=True)> _
        Public Property Datumvlozeni() As System.Nullable(Of Date)
            Get
                Return Me.datumvlozeniField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvlozeniField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvlozeniSpecified() As Boolean
            Get
                Return Me.datumvlozeniFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvlozeniFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' The removal date follows the same flag and nil rules as the insertion date above. The
        ''' class does not relate the two values to each other.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vyjmuti", DataType:="date", IsNullable:=True)> _
        Public Property Datumvyjmuti() As System.Nullable(Of Date)
            Get
                Return Me.datumvyjmutiField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvyjmutiField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvyjmutiSpecified() As Boolean
            Get
                Return Me.datumvyjmutiFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvyjmutiFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Mapped to Vztah-ke-spisu. It is not nillable, so the flag alone decides whether it
        ''' appears.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Vztah-ke-spisu")> _
        Public Property Vztahkespisu() As XrgSslobsahspisVztahkespisu
            Get
                Return Me.vztahkespisuField
            End Get
            Set(value As XrgSslobsahspisVztahkespisu)
                Me.vztahkespisuField = value
            End Set
        End Property

        ''' <summary>
        ''' Must be set to True together with Vztahkespisu for the relation to be sent.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property VztahkespisuSpecified() As Boolean
            Get
                Return Me.vztahkespisuFieldSpecified
            End Get
            Set(value As Boolean)
                Me.vztahkespisuFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' No attribute, so the element is named Aktivita. It is always written, whatever value it
        ''' holds.
        ''' </summary>
        Public Property Aktivita() As XrgSslobsahspisAktivita
            Get
                Return Me.aktivitaField
            End Get
            Set(value As XrgSslobsahspisAktivita)
                Me.aktivitaField = value
            End Set
        End Property

        ''' <summary>
        ''' Written only when PoradovecislouzivSpecified is True. A value outside the Short range
        ''' fails on read.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo-uziv")> _
        Public Property Poradovecislouziv() As Short
            Get
                Return Me.poradovecislouzivField
            End Get
            Set(value As Short)
                Me.poradovecislouzivField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PoradovecislouzivSpecified() As Boolean
            Get
                Return Me.poradovecislouzivFieldSpecified
            End Get
            Set(value As Boolean)
                Me.poradovecislouzivFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable note text: Nothing becomes xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set(value As String)
                Me.poznamkaField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Anonymous XML type for a reference-number block. It holds required register, year, sequence,
    ''' mark, state and registration date, plus four optional flag-gated dates.
    ''' </summary>
    <Serializable()> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")> _
    Public Class XrgCjdokumentu

        ''' <summary>
        ''' Required identifier. It is Nothing only if the response lacks the element.
        ''' </summary>
        Private idinitdokumentuField As Idsubjektuintext

        ''' <summary>
        ''' Nillable, unlike Idinitdokumentu, so a nil element here is expected and reads as
        ''' Nothing.
        ''' </summary>
        Private idvyrizdokumentuField As Idsubjektuintext

        Private denikcjField As String

        ''' <summary>
        ''' Always written; an unset instance sends 0.
        ''' </summary>
        Private rokcjField As Short

        Private poradovecislocjField As String

        Private veccjField As String

        Private znackacjField As String

        ''' <summary>
        ''' Enum with no Specified flag: always written, using the enum's default value if never
        ''' set.
        ''' </summary>
        Private stavcjField As XrgCjdokumentuStavcj

        ''' <summary>
        ''' A plain Date with no flag or Nullable, so the element is always written. An unset
        ''' instance writes the minimum Date value.
        ''' </summary>
        Private datumevidenceField As Date

        ''' <summary>
        ''' The four optional dates below each have their own Specified flag, set independently of
        ''' one another.
        ''' </summary>
        Private datumvyrizenidoField As System.Nullable(Of Date)

        Private datumvyrizenidoFieldSpecified As Boolean

        Private datumvyrizeniField As System.Nullable(Of Date)

        Private datumvyrizeniFieldSpecified As Boolean

        Private datumvlozeniField As System.Nullable(Of Date)

        Private datumvlozeniFieldSpecified As Boolean

        Private datumvyjmutiField As System.Nullable(Of Date)

        Private datumvyjmutiFieldSpecified As Boolean

        Private idzpusobvyrizeniField As Idsubjektuintext

        Private doplnekcjField As String

        ''' <summary>
        ''' Mapped to Id-init-dokumentu; omitted on write only when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-init-dokumentu")> _
        Public Property Idinitdokumentu() As Idsubjektuintext
            Get
                Return Me.idinitdokumentuField
            End Get
            Set(value As Idsubjektuintext)
                Me.idinitdokumentuField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Id-vyriz-dokumentu", IsNullable:=True)> _
        Public Property Idvyrizdokumentu() As Idsubjektuintext
            Get
                Return Me.idvyrizdokumentuField
            End Get
            Set(value As Idsubjektuintext)
                Me.idvyrizdokumentuField = value
            End Set
        End Property

        ''' <summary>
        ''' Required text without IsNullable: Nothing omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Denik-cj")> _
        Public Property Denikcj() As String
            Get
                Return Me.denikcjField
            End Get
            Set(value As String)
                Me.denikcjField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Rok-cj")> _
        Public Property Rokcj() As Short
            Get
                Return Me.rokcjField
            End Get
            Set(value As Short)
                Me.rokcjField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer typed but held as a string, so it keeps whatever digits the response sent, for
        ''' example leading zeros.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo-cj", DataType:="integer")> _
        Public Property Poradovecislocj() As String
            Get
                Return Me.poradovecislocjField
            End Get
            Set(value As String)
                Me.poradovecislocjField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute("Vec-cj", IsNullable:=True)> _
        Public Property Veccj() As String
            Get
                Return Me.veccjField
            End Get
            Set(value As String)
                Me.veccjField = value
            End Set
        End Property

        ''' <summary>
        ''' Required text mark, omitted on write only if Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Znacka-cj")> _
        Public Property Znackacj() As String
            Get
                Return Me.znackacjField
            End Get
            Set(value As String)
                Me.znackacjField = value
            End Set
        End Property

        ''' <summary>
        ''' Always written, because enums cannot be left out without a Specified flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Stav-cj")> _
        Public Property Stavcj() As XrgCjdokumentuStavcj
            Get
                Return Me.stavcjField
            End Get
            Set(value As XrgCjdokumentuStavcj)
                Me.stavcjField = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only and always written, unlike the other dates in this class, which are
        ''' flag-gated.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-evidence", DataType:="date")> _
        Public Property Datumevidence() As Date
            Get
                Return Me.datumevidenceField
            End Get
            Set(value As Date)
                Me.datumevidenceField = value
            End Set
        End Property

        ''' <summary>
        ''' Written only while DatumvyrizenidoSpecified is True; a Nothing value then becomes
        ''' xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vyrizeni-do", DataType:="date", IsNullable:=True)> _
        Public Property Datumvyrizenido() As System.Nullable(Of Date)
            Get
                Return Me.datumvyrizenidoField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvyrizenidoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvyrizenidoSpecified() As Boolean
            Get
                Return Me.datumvyrizenidoFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvyrizenidoFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same flag-gated, date-only handling as Datumvyrizenido.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vyrizeni", DataType:="date", IsNullable:=True)> _
        Public Property Datumvyrizeni() As System.Nullable(Of Date)
            Get
                Return Me.datumvyrizeniField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvyrizeniField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvyrizeniSpecified() As Boolean
            Get
                Return Me.datumvyrizeniFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvyrizeniFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Written only while DatumvlozeniSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vlozeni", DataType:="date", IsNullable:=True)> _
        Public Property Datumvlozeni() As System.Nullable(Of Date)
            Get
                Return Me.datumvlozeniField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvlozeniField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvlozeniSpecified() As Boolean
            Get
                Return Me.datumvlozeniFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvlozeniFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Written only while DatumvyjmutiSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-vyjmuti", DataType:="date", IsNullable:=True)> _
        Public Property Datumvyjmuti() As System.Nullable(Of Date)
            Get
                Return Me.datumvyjmutiField
            End Get
            Set(value As System.Nullable(Of Date))
                Me.datumvyjmutiField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumvyjmutiSpecified() As Boolean
            Get
                Return Me.datumvyjmutiFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumvyjmutiFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable reference; Nothing is written as xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-zpusob-vyrizeni", IsNullable:=True)> _
        Public Property Idzpusobvyrizeni() As Idsubjektuintext
            Get
                Return Me.idzpusobvyrizeniField
            End Get
            Set(value As Idsubjektuintext)
                Me.idzpusobvyrizeniField = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable text, shaped the same as Doplnekcj in XrgSslspis.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Doplnek-cj", IsNullable:=True)> _
        Public Property Doplnekcj() As String
            Get
                Return Me.doplnekcjField
            End Get
            Set(value As String)
                Me.doplnekcjField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Anonymous XML type for one attachment. It holds its sequence number, texts, image flag, file
    ''' identity, version, change time, name, size, publication and anonymisation states, and
    ''' category. Several value-type members use Specified flags; others are always written.
    ''' </summary>
    <Serializable()> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")> _
    Public Class XrgPrilohydokumentu

        Private poradovecisloField As String

        Private titulekField As String

        Private popisField As String

        Private poznamkaField As String

        ''' <summary>
        ''' Enum with no flag, so it is always written, with the enum's default value when unset.
        ''' </summary>
        Private priznakelobrazuField As XrgPrilohydokumentuPriznakelobrazu

        Private idsouboruField As Idsubjektuintext

        ''' <summary>
        ''' Integer paired with VerzesouboruSpecified. It is neither Nullable nor nillable, so it is
        ''' either a number or absent.
        ''' </summary>
        Private verzesouboruField As Integer

        Private verzesouboruFieldSpecified As Boolean

        ''' <summary>
        ''' A plain Date with no DataType and a flag. Unlike the date-only fields, it keeps the time
        ''' of day.
        ''' </summary>
        Private datumzmenysouboruField As Date

        Private datumzmenysouboruFieldSpecified As Boolean

        Private jmenosouboruField As String

        ''' <summary>
        ''' Integer paired with a flag. A size above 2147483647 in the XML cannot be read into it.
        ''' </summary>
        Private velikostsouboruField As Integer

        Private velikostsouboruFieldSpecified As Boolean

        ''' <summary>
        ''' Nullable Short with both a flag and IsNullable, so it has three states: absent, nil, or
        ''' a number.
        ''' </summary>
        Private kezverejneniField As System.Nullable(Of Short)

        Private kezverejneniFieldSpecified As Boolean

        Private stavanonymizaceField As System.Nullable(Of Short)

        Private stavanonymizaceFieldSpecified As Boolean

        ''' <summary>
        ''' Always written because it has no flag. The text form is kept separately in
        ''' kategorieprilohytxtField, and nothing here keeps the two in step.
        ''' </summary>
        Private kategorieprilohyField As Short

        Private kategorieprilohytxtField As String

        ''' <summary>
        ''' Short with a flag: sent only while PriznaksouboruroSpecified is True.
        ''' </summary>
        Private priznaksouboruroField As Short

        Private priznaksouboruroFieldSpecified As Boolean

        ''' <summary>
        ''' Required integer text; Nothing omits the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo", DataType:="integer")> _
        Public Property Poradovecislo() As String
            Get
                Return Me.poradovecisloField
            End Get
            Set(value As String)
                Me.poradovecisloField = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable text: Nothing is written as xsi:nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property Titulek() As String
            Get
                Return Me.titulekField
            End Get
            Set(value As String)
                Me.titulekField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)> _
        Public Property Popis() As String
            Get
                Return Me.popisField
            End Get
            Set(value As String)
                Me.popisField = value
            End Set
        End Property

        ''' <summary>
        ''' No attribute at all, so the element is named Poznamka and is not nillable. Nothing here
        ''' omits the element, unlike the nillable Titulek and Popis.
        ''' </summary>
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set(value As String)
                Me.poznamkaField = value
            End Set
        End Property

        ''' <summary>
        ''' Mapped to Priznak-el-obrazu and always written.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-el-obrazu")> _
        Public Property Priznakelobrazu() As XrgPrilohydokumentuPriznakelobrazu
            Get
                Return Me.priznakelobrazuField
            End Get
            Set(value As XrgPrilohydokumentuPriznakelobrazu)
                Me.priznakelobrazuField = value
            End Set
        End Property

        ''' <summary>
        ''' Nillable: a nil element reads as Nothing, and Nothing is written back as nil.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-souboru", IsNullable:=True)> _
        Public Property Idsouboru() As Idsubjektuintext
            Get
                Return Me.idsouboruField
            End Get
            Set(value As Idsubjektuintext)
                Me.idsouboruField = value
            End Set
        End Property

        ''' <summary>
        ''' Written only while VerzesouboruSpecified is True; otherwise even a set version is
        ''' skipped.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Verze-souboru")> _
        Public Property Verzesouboru() As Integer
            Get
                Return Me.verzesouboruField
            End Get
            Set(value As Integer)
                Me.verzesouboruField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property VerzesouboruSpecified() As Boolean
            Get
                Return Me.verzesouboruFieldSpecified
            End Get
            Set(value As Boolean)
                Me.verzesouboruFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Full date and time on the wire, because no date DataType narrows it. It is written only
        ''' while DatumzmenysouboruSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny-souboru")> _
        Public Property Datumzmenysouboru() As Date
            Get
                Return Me.datumzmenysouboruField
            End Get
            Set(value As Date)
                Me.datumzmenysouboruField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property DatumzmenysouboruSpecified() As Boolean
            Get
                Return Me.datumzmenysouboruFieldSpecified
            End Get
            Set(value As Boolean)
                Me.datumzmenysouboruFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Required text with no IsNullable, so Nothing drops the element.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Jmeno-souboru")> _
        Public Property Jmenosouboru() As String
            Get
                Return Me.jmenosouboruField
            End Get
            Set(value As String)
                Me.jmenosouboruField = value
            End Set
        End Property

        ''' <summary>
        ''' Written only while VelikostsouboruSpecified is True; an unset flag hides even a non-zero
        ''' size.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Velikost-souboru")> _
        Public Property Velikostsouboru() As Integer
            Get
                Return Me.velikostsouboruField
            End Get
            Set(value As Integer)
                Me.velikostsouboruField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property VelikostsouboruSpecified() As Boolean
            Get
                Return Me.velikostsouboruFieldSpecified
            End Get
            Set(value As Boolean)
                Me.velikostsouboruFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Worked case: with the flag False, nothing is written. With the flag True and Nothing, an
        ''' xsi:nil element is written. With the flag True and 1, the element is written with 1.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Ke-zverejneni", IsNullable:=True)> _
        Public Property Kezverejneni() As System.Nullable(Of Short)
            Get
                Return Me.kezverejneniField
            End Get
            Set(value As System.Nullable(Of Short))
                Me.kezverejneniField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property KezverejneniSpecified() As Boolean
            Get
                Return Me.kezverejneniFieldSpecified
            End Get
            Set(value As Boolean)
                Me.kezverejneniFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same three-state handling as Kezverejneni, with its own independent flag.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Stav-anonymizace", IsNullable:=True)> _
        Public Property Stavanonymizace() As System.Nullable(Of Short)
            Get
                Return Me.stavanonymizaceField
            End Get
            Set(value As System.Nullable(Of Short))
                Me.stavanonymizaceField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property StavanonymizaceSpecified() As Boolean
            Get
                Return Me.stavanonymizaceFieldSpecified
            End Get
            Set(value As Boolean)
                Me.stavanonymizaceFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Always written; an unset instance sends 0.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Kategorie-prilohy")> _
        Public Property Kategorieprilohy() As Short
            Get
                Return Me.kategorieprilohyField
            End Get
            Set(value As Short)
                Me.kategorieprilohyField = value
            End Set
        End Property

        ''' <summary>
        ''' Required text; Nothing omits it. The serializer does not check it against
        ''' Kategorieprilohy.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Kategorie-prilohy-txt")> _
        Public Property Kategorieprilohytxt() As String
            Get
                Return Me.kategorieprilohytxtField
            End Get
            Set(value As String)
                Me.kategorieprilohytxtField = value
            End Set
        End Property

        ''' <summary>
        ''' Sent only while PriznaksouboruroSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-souboru-ro")> _
        Public Property Priznaksouboruro() As Short
            Get
                Return Me.priznaksouboruroField
            End Get
            Set(value As Short)
                Me.priznaksouboruroField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()> _
        Public Property PriznaksouboruroSpecified() As Boolean
            Get
                Return Me.priznaksouboruroFieldSpecified
            End Get
            Set(value As Boolean)
                Me.priznaksouboruroFieldSpecified = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Anonymous XML type for one link to a related document, made up of the link type, the target
    ''' identifier, a note and an integer-typed identifier kept as text.
    ''' </summary>
    <Serializable()> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")> _
    Public Class XrgSouvisejicidokumenty

        ''' <summary>
        ''' Enum with no flag, so the link type is always written.
        ''' </summary>
        Private typvazbyField As XrgSouvisejicidokumentyTypvazby

        Private iddokumentuField As Idsubjektuintext

        Private poznamkaField As String

        Private idagendyField As String

        ''' <summary>
        ''' Mapped to Typ-vazby; its default enum value goes out if never set.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Typ-vazby")> _
        Public Property Typvazby() As XrgSouvisejicidokumentyTypvazby
            Get
                Return Me.typvazbyField
            End Get
            Set(value As XrgSouvisejicidokumentyTypvazby)
                Me.typvazbyField = value
            End Set
        End Property

        ''' <summary>
        ''' Required identifier, omitted only when Nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")> _
        Public Property Iddokumentu() As Idsubjektuintext
            Get
                Return Me.iddokumentuField
            End Get
            Set(value As Idsubjektuintext)
                Me.iddokumentuField = value
            End Set
        End Property

        ''' <summary>
        ''' No attribute, so it is named Poznamka and is not nillable: Nothing is left out rather
        ''' than written as nil.
        ''' </summary>
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set(value As String)
                Me.poznamkaField = value
            End Set
        End Property

        ''' <summary>
        ''' Integer text that is not nillable. Nothing omits the element; any string set here is
        ''' written unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Id-agendy", DataType:="integer")> _
        Public Property Idagendy() As String
            Get
                Return Me.idagendyField
            End Get
            Set(value As String)
                Me.idagendyField = value
            End Set
        End Property
    End Class

    ''' <summary>
    ''' Anonymous XML type for the storage state. It pairs a numeric code with an enum, and both are
    ''' always written because neither has a Specified flag.
    ''' </summary>
    <Serializable()> _
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute()> _
    <System.ComponentModel.DesignerCategoryAttribute("code")> _
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")> _
    Public Class XrgSpisovna

        ''' <summary>
        ''' Short code written as Stav-ulozeni-kod; an unset instance sends 0.
        ''' </summary>
        Private stavulozenikodField As Short

        ''' <summary>
        ''' Enum counterpart of the code. The class stores the two independently and does not derive
        ''' one from the other.
        ''' </summary>
        Private stavulozeniField As XrgSpisovnaStavulozeni

        ''' <summary>
        ''' Always written; reading a number outside the Short range fails.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Stav-ulozeni-kod")> _
        Public Property Stavulozenikod() As Short
            Get
                Return Me.stavulozenikodField
            End Get
            Set(value As Short)
                Me.stavulozenikodField = value
            End Set
        End Property

        ''' <summary>
        ''' Always written, using the enum's default value when unset.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Stav-ulozeni")> _
        Public Property Stavulozeni() As XrgSpisovnaStavulozeni
            Get
                Return Me.stavulozeniField
            End Get
            Set(value As XrgSpisovnaStavulozeni)
                Me.stavulozeniField = value
            End Set
        End Property
    End Class

End Namespace
