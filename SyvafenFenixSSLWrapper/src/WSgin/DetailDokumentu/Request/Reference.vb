' Maps a document-detail request and its response onto plain classes that
' System.Xml.Serialization.XmlSerializer writes and reads, with all mapping rules carried by
' attributes rather than by accessor logic. A caller fills XrgDetaildokumentu with an Id-dokumentu
' identifier and optional short-valued Vyradit-* members, each paired with a Specified flag that
' decides whether its element is written at all. The response is read into Xrg, whose single and
' repeated child elements land in the nested Xrg* classes, and each nested object is owned by its
' parent property. Identifiers on both sides use an Idsubjektuintext shape with the id as element
' text and an externi attribute; it is declared once per namespace for the same XML type. Element
' names, nil handling, date formats and omission rules all come from the attributes, and the
' serializer emits child elements in the order the properties are declared, so reordering members
' changes the XML.
Option Strict Off
Option Explicit On

Namespace WsGin.DetailDokumentu.Request
    
    ''' <summary>
    ''' Request body, mapped as an anonymous complex type of the request namespace. No XmlRoot is
    ''' set, so the root element name defaults to the class name unless the serializer is built with
    ''' an override root. DebuggerStepThrough makes the debugger step over these pass-through
    ''' accessors, so breakpoints inside them are easy to miss.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/request/v_1.0.0.0")>  _
    Public Class XrgDetaildokumentu
        
        ''' <summary>
        ''' Has no IsNullable on its property, so leaving it Nothing drops the Id-dokumentu element
        ''' entirely instead of writing an empty or nil element.
        ''' </summary>
        Private iddokumentuField As Idsubjektuintext
        
        ''' <summary>
        ''' Written only while VyradithistoriiSpecified is True, so its default of 0 never reaches
        ''' the request on its own.
        ''' </summary>
        Private vyradithistoriiField As Short
        
        ''' <summary>
        ''' XmlSerializer finds this flag by the property name ending in Specified. False on write
        ''' suppresses Vyradit-historii. On read it turns True only when that element was present,
        ''' which separates an explicit 0 from an absent element.
        ''' </summary>
        Private vyradithistoriiFieldSpecified As Boolean
        
        ''' <summary>
        ''' Uses the same pairing as Vyradithistorii. For example, Vyraditobsahspisu = 1 with its
        ''' flag left False sends nothing, while the flag set True yields
        ''' &lt;Vyradit-obsah-spisu&gt;1&lt;/Vyradit-obsah-spisu&gt;.
        ''' </summary>
        Private vyraditobsahspisuField As Short
        
        ''' <summary>
        ''' Must be set by the caller; assigning Vyraditobsahspisu does not touch it.
        ''' </summary>
        Private vyraditobsahspisuFieldSpecified As Boolean
        
        ''' <summary>
        ''' A Short, so any value in the Int16 range can be assigned; nothing here restricts it to
        ''' particular numbers.
        ''' </summary>
        Private vyraditprilohyField As Short
        
        Private vyraditprilohyFieldSpecified As Boolean
        
        ''' <summary>
        ''' Written as Vyradit-souvisejici only while its flag below is True.
        ''' </summary>
        Private vyraditsouvisejiciField As Short
        
        Private vyraditsouvisejiciFieldSpecified As Boolean
        
        ''' <summary>
        ''' Mapped with IsNullable, so Nothing is sent as an Id-esu element carrying xsi:nil instead
        ''' of being left out. Unlike Id-dokumentu, this element therefore appears in every
        ''' serialized request.
        ''' </summary>
        Private idesuField As Idsubjektuintext
        
        ''' <summary>
        ''' Declared after Idesu, so Vyradit-doruceni is emitted after Id-esu, matching the property
        ''' order below.
        ''' </summary>
        Private vyraditdoruceniField As Short
        
        Private vyraditdoruceniFieldSpecified As Boolean
        
        ''' <summary>
        ''' A plain string, also nillable. Nothing writes Id-eu with xsi:nil, while an empty string
        ''' writes an empty Id-eu element, so the two differ on the wire.
        ''' </summary>
        Private ideuField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")>  _
        Public Property Iddokumentu() As Idsubjektuintext
            Get
                ' Returns the stored instance itself, so changes made through the returned object
                ' show up in the next serialization.
                Return Me.iddokumentuField
            End Get
            Set
                ' The serializer sets this through the setter when reading, so any logic added to
                ' the setter would run during deserialization too.
                Me.iddokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Vyradit-historii")>  _
        Public Property Vyradithistorii() As Short
            Get
                Return Me.vyradithistoriiField
            End Get
            Set
                ' Leaves VyradithistoriiSpecified untouched; set both, in either order, before
                ' serializing.
                Me.vyradithistoriiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VyradithistoriiSpecified() As Boolean
            Get
                ' XmlIgnore on this property keeps the flag itself out of the XML. The serializer
                ' only uses it to decide whether Vyradit-historii is emitted.
                Return Me.vyradithistoriiFieldSpecified
            End Get
            Set
                Me.vyradithistoriiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Vyradit-obsah-spisu")>  _
        Public Property Vyraditobsahspisu() As Short
            Get
                Return Me.vyraditobsahspisuField
            End Get
            Set
                ' Storing 0 here is indistinguishable from never setting it until the Specified
                ' flag is consulted.
                Me.vyraditobsahspisuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VyraditobsahspisuSpecified() As Boolean
            Get
                Return Me.vyraditobsahspisuFieldSpecified
            End Get
            Set
                Me.vyraditobsahspisuFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Vyradit-prilohy")>  _
        Public Property Vyraditprilohy() As Short
            Get
                Return Me.vyraditprilohyField
            End Get
            Set
                ' With VyraditprilohySpecified True, a value of 0 is still written as
                ' <Vyradit-prilohy>0</Vyradit-prilohy>.
                Me.vyraditprilohyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VyraditprilohySpecified() As Boolean
            Get
                Return Me.vyraditprilohyFieldSpecified
            End Get
            Set
                Me.vyraditprilohyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Vyradit-souvisejici")>  _
        Public Property Vyraditsouvisejici() As Short
            Get
                Return Me.vyraditsouvisejiciField
            End Get
            Set
                ' A plain field store: no range check, and no link to the flag that governs
                ' output.
                Me.vyraditsouvisejiciField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VyraditsouvisejiciSpecified() As Boolean
            Get
                Return Me.vyraditsouvisejiciFieldSpecified
            End Get
            Set
                Me.vyraditsouvisejiciFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-esu", IsNullable:=true)>  _
        Public Property Idesu() As Idsubjektuintext
            Get
                Return Me.idesuField
            End Get
            Set
                ' Assigning Nothing does not remove Id-esu from the XML; it turns the element into
                ' a nil one.
                Me.idesuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Vyradit-doruceni")>  _
        Public Property Vyraditdoruceni() As Short
            Get
                Return Me.vyraditdoruceniField
            End Get
            Set
                ' Written only while VyraditdoruceniSpecified is True; it is the last Short switch
                ' in element order.
                Me.vyraditdoruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VyraditdoruceniSpecified() As Boolean
            Get
                Return Me.vyraditdoruceniFieldSpecified
            End Get
            Set
                Me.vyraditdoruceniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-eu", IsNullable:=true)>  _
        Public Property Ideu() As String
            Get
                Return Me.ideuField
            End Get
            Set
                ' The value is written verbatim as the element text; the only special case is
                ' Nothing, which becomes xsi:nil.
                Me.ideuField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0.0.0")>  _
    Public Class Idsubjektuintext
        
        ''' <summary>
        ''' Starts False to match DefaultValue(false) on externi. A missing externi attribute
        ''' therefore reads back as False, and a False value is never written. For example, externi
        ''' True with Value "123" produces an element with externi="true" and text 123.
        ''' </summary>
        Private externiField As Boolean = False
        
        ''' <summary>
        ''' Bound through XmlText, so the identifier is the element's text content rather than a
        ''' child element. Nothing gives an element with no text, and externi is still written when
        ''' True.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(false)>  _
        Public Property externi() As Boolean
            Get
                ' DefaultValue makes the serializer compare against false. True writes
                ' externi="true"; False writes no attribute at all.
                Return Me.externiField
            End Get
            Set
                Me.externiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlTextAttribute()>  _
        Public Property Value() As String
            Get
                ' Not trimmed or checked here; whatever string is stored becomes the element text
                ' unchanged.
                Return Me.valueField
            End Get
            Set
                Me.valueField = value
            End Set
        End Property
    End Class
    
End Namespace

Namespace WsGin.DetailDokumentu.Response
    
    ''' <summary>
    ''' Response root. XmlRoot places an element named Xrg in the response namespace at the top of
    ''' the document, and IsNullable false means a Nothing root is never written as a nil element.
    ''' Deserializing with a serializer built for this type fills all nested Xrg* objects in one
    ''' pass, and members whose elements are absent keep Nothing.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0"),  _
     System.Xml.Serialization.XmlRootAttribute([Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0", IsNullable:=false)>  _
    Public Class Xrg
        
        ''' <summary>
        ''' No IsNullable, so an absent Wfl-dokument element leaves this Nothing after reading.
        ''' Readers must check it before dereferencing.
        ''' </summary>
        Private wfldokumentField As XrgWfldokument
        
        ''' <summary>
        ''' No element name is given, so the property name Doruceni is used. IsNullable turns a nil
        ''' element into Nothing on read and Nothing into an xsi:nil element on write.
        ''' </summary>
        Private doruceniField As XrgDoruceni
        
        ''' <summary>
        ''' Read from the E-doruceni element; a nil element becomes Nothing, the same as for
        ''' Doruceni.
        ''' </summary>
        Private edoruceniField As XrgEdoruceni
        
        ''' <summary>
        ''' An array mapped with XmlElement and no XmlArray, so each entry is a bare
        ''' Historie-dokumentu sibling directly under the root, with no wrapper. For example, three
        ''' consecutive Historie-dokumentu elements become a three-item array.
        ''' </summary>
        Private historiedokumentuField() As XrgHistoriedokumentu
        
        ''' <summary>
        ''' A single nillable child; unlike the arrays, at most one Ssl-dokument is mapped here.
        ''' </summary>
        Private ssldokumentField As XrgSsldokument
        
        Private sslspisField As XrgSslspis
        
        ''' <summary>
        ''' Repeated Ssl-obsah-spis elements, flattened under the root like Historie-dokumentu. The
        ''' array length equals the number of those elements in the response.
        ''' </summary>
        Private sslobsahspisField() As XrgSslobsahspis
        
        ''' <summary>
        ''' A single nillable child element named Cj-dokumentu.
        ''' </summary>
        Private cjdokumentuField As XrgCjdokumentu
        
        ''' <summary>
        ''' Repeated Prilohy-dokumentu siblings with no wrapper. A nil entry becomes a Nothing slot
        ''' in the array, so loop code must check each element.
        ''' </summary>
        Private prilohydokumentuField() As XrgPrilohydokumentu
        
        ''' <summary>
        ''' Handled the same way as the other flattened arrays; each Souvisejici-dokumenty element
        ''' adds one entry.
        ''' </summary>
        Private souvisejicidokumentyField() As XrgSouvisejicidokumenty
        
        ''' <summary>
        ''' The Spisovna elements collected in document order into one array.
        ''' </summary>
        Private spisovnaField() As XrgSpisovna
        
        ''' <summary>
        ''' A single nillable child and the last element in the root sequence.
        ''' </summary>
        Private vlozenodospisuField As XrgVlozenodospisu
        
        ''' <summary>
        ''' Mapped as an attribute on the root element. Nothing omits the attribute, and any other
        ''' string is written verbatim.
        ''' </summary>
        Private ixsExtField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Wfl-dokument")>  _
        Public Property Wfldokument() As XrgWfldokument
            Get
                ' Returns the live object the serializer filled, so edits change what would be
                ' written if this Xrg were serialized again.
                Return Me.wfldokumentField
            End Get
            Set
                Me.wfldokumentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Doruceni() As XrgDoruceni
            Get
                Return Me.doruceniField
            End Get
            Set
                Me.doruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("E-doruceni", IsNullable:=true)>  _
        Public Property Edoruceni() As XrgEdoruceni
            Get
                Return Me.edoruceniField
            End Get
            Set
                Me.edoruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Historie-dokumentu", IsNullable:=true)>  _
        Public Property Historiedokumentu() As XrgHistoriedokumentu()
            Get
                ' Returns the field array itself, not a copy, so replacing its items alters this
                ' object directly.
                Return Me.historiedokumentuField
            End Get
            Set
                Me.historiedokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Ssl-dokument", IsNullable:=true)>  _
        Public Property Ssldokument() As XrgSsldokument
            Get
                Return Me.ssldokumentField
            End Get
            Set
                Me.ssldokumentField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Ssl-spis", IsNullable:=true)>  _
        Public Property Sslspis() As XrgSslspis
            Get
                Return Me.sslspisField
            End Get
            Set
                Me.sslspisField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Ssl-obsah-spis", IsNullable:=true)>  _
        Public Property Sslobsahspis() As XrgSslobsahspis()
            Get
                Return Me.sslobsahspisField
            End Get
            Set
                Me.sslobsahspisField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Cj-dokumentu", IsNullable:=true)>  _
        Public Property Cjdokumentu() As XrgCjdokumentu
            Get
                Return Me.cjdokumentuField
            End Get
            Set
                Me.cjdokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Prilohy-dokumentu", IsNullable:=true)>  _
        Public Property Prilohydokumentu() As XrgPrilohydokumentu()
            Get
                ' The array is held as-is; resizing requires assigning a new array through the
                ' setter.
                Return Me.prilohydokumentuField
            End Get
            Set
                Me.prilohydokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Souvisejici-dokumenty", IsNullable:=true)>  _
        Public Property Souvisejicidokumenty() As XrgSouvisejicidokumenty()
            Get
                Return Me.souvisejicidokumentyField
            End Get
            Set
                Me.souvisejicidokumentyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Spisovna", IsNullable:=true)>  _
        Public Property Spisovna() As XrgSpisovna()
            Get
                Return Me.spisovnaField
            End Get
            Set
                Me.spisovnaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Vlozeno-do-spisu", IsNullable:=true)>  _
        Public Property Vlozenodospisu() As XrgVlozenodospisu
            Get
                Return Me.vlozenodospisuField
            End Get
            Set
                Me.vlozenodospisuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property ixsExt() As String
            Get
                ' Read from the root's ixsExt attribute and left Nothing when the attribute is
                ' missing.
                Return Me.ixsExtField
            End Get
            Set
                Me.ixsExtField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")>  _
    Public Class XrgWfldokument
        
        ''' <summary>
        ''' Main record of the response, mapped as an anonymous type. Among its Date, Integer and
        ''' Short members, only Verze-souboru, Datum-zmeny-souboru, Velikost-souboru and
        ''' Priznak-souboru-ro have Specified flags. Datum-podani and Datum-zmeny are therefore
        ''' always written, and after a read they cannot show whether they were present.
        ''' </summary>
        Private iddokumentuField As Idsubjektuintext
        
        ''' <summary>
        ''' Read from Id-spisu; not nillable, so an absent element leaves Nothing.
        ''' </summary>
        Private idspisuField As Idsubjektuintext
        
        ''' <summary>
        ''' Has no Specified flag and no IsNullable, so its output follows only the mapping of its
        ''' own type.
        ''' </summary>
        Private priznakspisuField As XrgWfldokumentPriznakspisu
        
        Private priznakcjField As XrgWfldokumentPriznakcj
        
        ''' <summary>
        ''' A third Idsubjektuintext in this record; externi is read per element, so each identifier
        ''' carries its own flag.
        ''' </summary>
        Private idfunkcevlastnikaField As Idsubjektuintext
        
        ''' <summary>
        ''' A nillable string. A nil Vec element and a missing one both end up as Nothing after
        ''' reading.
        ''' </summary>
        Private vecField As String
        
        Private znackaField As String
        
        Private stavdistribuceField As XrgWfldokumentStavdistribuce
        
        Private stavdokumentuField As XrgWfldokumentStavdokumentu
        
        ''' <summary>
        ''' xs:integer has no fixed range, so holding it as a String keeps every digit intact
        ''' instead of overflowing an Integer. Convert it with a wide type if arithmetic is needed.
        ''' </summary>
        Private idagendyField As String
        
        ''' <summary>
        ''' A plain String with no DataType, unlike Idagendy, so its text is taken without integer
        ''' typing.
        ''' </summary>
        Private idtypudokumentuField As String
        
        Private priznakdoruceniField As XrgWfldokumentPriznakdoruceni
        
        Private priznakevidencesslField As XrgWfldokumentPriznakevidencessl
        
        Private mistovznikuField As String
        
        ''' <summary>
        ''' DataType date makes the serializer write only the calendar date, in year-month-day form,
        ''' dropping any time part. With no Specified flag, an unset value is written as the minimum
        ''' Date value.
        ''' </summary>
        Private datumpodaniField As Date
        
        Private priznakfyzexistenceField As XrgWfldokumentPriznakfyzexistence
        
        Private priznakelobrazuField As XrgWfldokumentPriznakelobrazu
        
        ''' <summary>
        ''' Nillable, so Id-souboru may arrive as a nil element, leaving Nothing.
        ''' </summary>
        Private idsouboruField As Idsubjektuintext
        
        Private jmenosouboruField As String
        
        Private popissouboruField As String
        
        ''' <summary>
        ''' Has no DataType, so it maps to xs:dateTime and keeps the time of day, unlike
        ''' Datumpodani.
        ''' </summary>
        Private datumzmenyField As Date
        
        Private idzmenuprovedlField As Idsubjektuintext
        
        Private idoriginaluField As String
        
        ''' <summary>
        ''' An absent Verze-souboru leaves 0 and a False flag, so check VerzesouboruSpecified before
        ''' treating 0 as a real value.
        ''' </summary>
        Private verzesouboruField As Integer
        
        Private verzesouboruFieldSpecified As Boolean
        
        ''' <summary>
        ''' A dateTime element paired with DatumzmenysouboruSpecified. When the flag is False, the
        ''' minimum Date value held here means absence.
        ''' </summary>
        Private datumzmenysouboruField As Date
        
        Private datumzmenysouboruFieldSpecified As Boolean
        
        ''' <summary>
        ''' Integer limits this to the Int32 range. Velikost-souboru text beyond that range makes
        ''' deserialization of the whole response throw an InvalidOperationException.
        ''' </summary>
        Private velikostsouboruField As Integer
        
        Private velikostsouboruFieldSpecified As Boolean
        
        ''' <summary>
        ''' A nillable string; the element name is the property name Barcode.
        ''' </summary>
        Private barcodeField As String
        
        ''' <summary>
        ''' A Short with a Specified flag; text outside the Int16 range fails the whole read, just
        ''' as an oversized Velikost-souboru does.
        ''' </summary>
        Private priznaksouboruroField As Short
        
        Private priznaksouboruroFieldSpecified As Boolean
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")>  _
        Public Property Iddokumentu() As Idsubjektuintext
            Get
                Return Me.iddokumentuField
            End Get
            Set
                Me.iddokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-spisu")>  _
        Public Property Idspisu() As Idsubjektuintext
            Get
                Return Me.idspisuField
            End Get
            Set
                Me.idspisuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-spisu")>  _
        Public Property Priznakspisu() As XrgWfldokumentPriznakspisu
            Get
                Return Me.priznakspisuField
            End Get
            Set
                Me.priznakspisuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-cj")>  _
        Public Property Priznakcj() As XrgWfldokumentPriznakcj
            Get
                Return Me.priznakcjField
            End Get
            Set
                Me.priznakcjField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-funkce-vlastnika")>  _
        Public Property Idfunkcevlastnika() As Idsubjektuintext
            Get
                Return Me.idfunkcevlastnikaField
            End Get
            Set
                Me.idfunkcevlastnikaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Vec() As String
            Get
                Return Me.vecField
            End Get
            Set
                Me.vecField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Znacka() As String
            Get
                Return Me.znackaField
            End Get
            Set
                Me.znackaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Stav-distribuce")>  _
        Public Property Stavdistribuce() As XrgWfldokumentStavdistribuce
            Get
                Return Me.stavdistribuceField
            End Get
            Set
                Me.stavdistribuceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Stav-dokumentu")>  _
        Public Property Stavdokumentu() As XrgWfldokumentStavdokumentu
            Get
                Return Me.stavdokumentuField
            End Get
            Set
                Me.stavdokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-agendy", DataType:="integer")>  _
        Public Property Idagendy() As String
            Get
                Return Me.idagendyField
            End Get
            Set
                Me.idagendyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-typu-dokumentu")>  _
        Public Property Idtypudokumentu() As String
            Get
                Return Me.idtypudokumentuField
            End Get
            Set
                Me.idtypudokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-doruceni")>  _
        Public Property Priznakdoruceni() As XrgWfldokumentPriznakdoruceni
            Get
                Return Me.priznakdoruceniField
            End Get
            Set
                Me.priznakdoruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-evidence-ssl")>  _
        Public Property Priznakevidencessl() As XrgWfldokumentPriznakevidencessl
            Get
                Return Me.priznakevidencesslField
            End Get
            Set
                Me.priznakevidencesslField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Misto-vzniku")>  _
        Public Property Mistovzniku() As String
            Get
                Return Me.mistovznikuField
            End Get
            Set
                Me.mistovznikuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-podani", DataType:="date")>  _
        Public Property Datumpodani() As Date
            Get
                Return Me.datumpodaniField
            End Get
            Set
                Me.datumpodaniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-fyz-existence")>  _
        Public Property Priznakfyzexistence() As XrgWfldokumentPriznakfyzexistence
            Get
                Return Me.priznakfyzexistenceField
            End Get
            Set
                Me.priznakfyzexistenceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-el-obrazu")>  _
        Public Property Priznakelobrazu() As XrgWfldokumentPriznakelobrazu
            Get
                Return Me.priznakelobrazuField
            End Get
            Set
                Me.priznakelobrazuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-souboru", IsNullable:=true)>  _
        Public Property Idsouboru() As Idsubjektuintext
            Get
                Return Me.idsouboruField
            End Get
            Set
                Me.idsouboruField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Jmeno-souboru")>  _
        Public Property Jmenosouboru() As String
            Get
                Return Me.jmenosouboruField
            End Get
            Set
                Me.jmenosouboruField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Popis-souboru", IsNullable:=true)>  _
        Public Property Popissouboru() As String
            Get
                Return Me.popissouboruField
            End Get
            Set
                Me.popissouboruField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny")>  _
        Public Property Datumzmeny() As Date
            Get
                Return Me.datumzmenyField
            End Get
            Set
                Me.datumzmenyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-zmenu-provedl")>  _
        Public Property Idzmenuprovedl() As Idsubjektuintext
            Get
                Return Me.idzmenuprovedlField
            End Get
            Set
                Me.idzmenuprovedlField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-originalu")>  _
        Public Property Idoriginalu() As String
            Get
                Return Me.idoriginaluField
            End Get
            Set
                Me.idoriginaluField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Verze-souboru")>  _
        Public Property Verzesouboru() As Integer
            Get
                Return Me.verzesouboruField
            End Get
            Set
                ' Setting a version here for output also needs VerzesouboruSpecified True, or the
                ' element is skipped.
                Me.verzesouboruField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VerzesouboruSpecified() As Boolean
            Get
                Return Me.verzesouboruFieldSpecified
            End Get
            Set
                Me.verzesouboruFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny-souboru")>  _
        Public Property Datumzmenysouboru() As Date
            Get
                Return Me.datumzmenysouboruField
            End Get
            Set
                Me.datumzmenysouboruField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatumzmenysouboruSpecified() As Boolean
            Get
                Return Me.datumzmenysouboruFieldSpecified
            End Get
            Set
                Me.datumzmenysouboruFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Velikost-souboru")>  _
        Public Property Velikostsouboru() As Integer
            Get
                Return Me.velikostsouboruField
            End Get
            Set
                Me.velikostsouboruField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VelikostsouboruSpecified() As Boolean
            Get
                Return Me.velikostsouboruFieldSpecified
            End Get
            Set
                Me.velikostsouboruFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Barcode() As String
            Get
                Return Me.barcodeField
            End Get
            Set
                Me.barcodeField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Priznak-souboru-ro")>  _
        Public Property Priznaksouboruro() As Short
            Get
                Return Me.priznaksouboruroField
            End Get
            Set
                Me.priznaksouboruroField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property PriznaksouboruroSpecified() As Boolean
            Get
                Return Me.priznaksouboruroFieldSpecified
            End Get
            Set
                Me.priznaksouboruroFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(TypeName:="Id-subjektu-int-ext", [Namespace]:="http://www.telvovio.cz/xrg/gin/datove-typy/v_1.0.0.0")>  _
    Public Class Idsubjektuintext
        
        ''' <summary>
        ''' The same XML type as the request-side Idsubjektuintext, but a distinct .NET class. An
        ''' identifier read from a response cannot be assigned to a request property directly; copy
        ''' externi and Value into a new request-side instance.
        ''' </summary>
        Private externiField As Boolean = False
        
        ''' <summary>
        ''' Holds the element text, with externi read from the attribute; the field defaults above
        ''' give False when that attribute is missing.
        ''' </summary>
        Private valueField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(false)>  _
        Public Property externi() As Boolean
            Get
                Return Me.externiField
            End Get
            Set
                Me.externiField = value
            End Set
        End Property
        
        '''<remarks/>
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")>  _
    Public Class XrgDoruceni
        
        ''' <summary>
        ''' Its three date members are Nullable(Of Date) with both IsNullable and a Specified flag,
        ''' which gives three states per date. Flag False omits the element, flag True with Nothing
        ''' writes xsi:nil, and flag True with a value writes the dateTime.
        ''' </summary>
        Private iddokumentuField As Idsubjektuintext
        
        ''' <summary>
        ''' A nillable string; the element name is the property name Stat.
        ''' </summary>
        Private statField As String
        
        ''' <summary>
        ''' Like Stat, a nil Psc element reads back as Nothing.
        ''' </summary>
        Private pscField As String
        
        ''' <summary>
        ''' Nothing here is written only while DatumodeslaniSpecified is True, and then as xsi:nil.
        ''' </summary>
        Private datumodeslaniField As System.Nullable(Of Date)
        
        Private datumodeslaniFieldSpecified As Boolean
        
        Private znackaodesilateleField As String
        
        ''' <summary>
        ''' Follows the same three-state rule as Datumodeslani, with DatumzedneSpecified as its
        ''' flag.
        ''' </summary>
        Private datumzedneField As System.Nullable(Of Date)
        
        Private datumzedneFieldSpecified As Boolean
        
        Private podacicisloField As String
        
        ''' <summary>
        ''' Paired with ZpusobdoruceniSpecified, unlike Druhzasilky and Druhzachazeni, which have no
        ''' flag of their own.
        ''' </summary>
        Private zpusobdoruceniField As XrgDoruceniZpusobdoruceni
        
        Private zpusobdoruceniFieldSpecified As Boolean
        
        Private druhzasilkyField As XrgDoruceniDruhzasilky
        
        Private druhzachazeniField As XrgDoruceniDruhzachazeni
        
        ''' <summary>
        ''' The third nullable date, governed by DatumprijmupodaniSpecified.
        ''' </summary>
        Private datumprijmupodaniField As System.Nullable(Of Date)
        
        Private datumprijmupodaniFieldSpecified As Boolean
        
        ''' <summary>
        ''' A nillable identifier; a nil Id-odesilatele element yields Nothing rather than an empty
        ''' instance.
        ''' </summary>
        Private idodesilateleField As Idsubjektuintext
        
        ''' <summary>
        ''' A plain String without DataType, so unlike Pocet-priloh, Pocet-stran and Pocet-kopii,
        ''' the serializer applies no integer typing to it.
        ''' </summary>
        Private pocetlistuField As String
        
        ''' <summary>
        ''' Typed xs:integer but held as a String, so large counts survive intact; a nil element
        ''' reads as Nothing.
        ''' </summary>
        Private pocetprilohField As String
        
        Private pocetstranField As String
        
        Private pocetkopiiField As String
        
        ''' <summary>
        ''' Like Pocetlistu, this has no DataType, so any text is accepted as-is.
        ''' </summary>
        Private pocetlistuprilohField As String
        
        Private poznamkakdoruceniField As String
        
        ''' <summary>
        ''' A nillable identifier read from Id-uzlu-podani.
        ''' </summary>
        Private iduzlupodaniField As Idsubjektuintext
        
        ''' <summary>
        ''' An xs:integer held as text and not nillable, so Nothing omits Poradove-cislo-podani
        ''' rather than writing a nil element.
        ''' </summary>
        Private poradovecislopodaniField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")>  _
        Public Property Iddokumentu() As Idsubjektuintext
            Get
                Return Me.iddokumentuField
            End Get
            Set
                Me.iddokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Stat() As String
            Get
                Return Me.statField
            End Get
            Set
                Me.statField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Psc() As String
            Get
                Return Me.pscField
            End Get
            Set
                Me.pscField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-odeslani", IsNullable:=true)>  _
        Public Property Datumodeslani() As System.Nullable(Of Date)
            Get
                Return Me.datumodeslaniField
            End Get
            Set
                Me.datumodeslaniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatumodeslaniSpecified() As Boolean
            Get
                Return Me.datumodeslaniFieldSpecified
            End Get
            Set
                Me.datumodeslaniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Znacka-odesilatele", IsNullable:=true)>  _
        Public Property Znackaodesilatele() As String
            Get
                Return Me.znackaodesilateleField
            End Get
            Set
                Me.znackaodesilateleField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-ze-dne", IsNullable:=true)>  _
        Public Property Datumzedne() As System.Nullable(Of Date)
            Get
                Return Me.datumzedneField
            End Get
            Set
                Me.datumzedneField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatumzedneSpecified() As Boolean
            Get
                Return Me.datumzedneFieldSpecified
            End Get
            Set
                Me.datumzedneFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Podaci-cislo", IsNullable:=true)>  _
        Public Property Podacicislo() As String
            Get
                Return Me.podacicisloField
            End Get
            Set
                Me.podacicisloField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Zpusob-doruceni")>  _
        Public Property Zpusobdoruceni() As XrgDoruceniZpusobdoruceni
            Get
                Return Me.zpusobdoruceniField
            End Get
            Set
                Me.zpusobdoruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ZpusobdoruceniSpecified() As Boolean
            Get
                Return Me.zpusobdoruceniFieldSpecified
            End Get
            Set
                Me.zpusobdoruceniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Druh-zasilky")>  _
        Public Property Druhzasilky() As XrgDoruceniDruhzasilky
            Get
                Return Me.druhzasilkyField
            End Get
            Set
                Me.druhzasilkyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Druh-zachazeni")>  _
        Public Property Druhzachazeni() As XrgDoruceniDruhzachazeni
            Get
                Return Me.druhzachazeniField
            End Get
            Set
                Me.druhzachazeniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-prijmu-podani", IsNullable:=true)>  _
        Public Property Datumprijmupodani() As System.Nullable(Of Date)
            Get
                Return Me.datumprijmupodaniField
            End Get
            Set
                Me.datumprijmupodaniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DatumprijmupodaniSpecified() As Boolean
            Get
                Return Me.datumprijmupodaniFieldSpecified
            End Get
            Set
                Me.datumprijmupodaniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-odesilatele", IsNullable:=true)>  _
        Public Property Idodesilatele() As Idsubjektuintext
            Get
                Return Me.idodesilateleField
            End Get
            Set
                Me.idodesilateleField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-listu", IsNullable:=true)>  _
        Public Property Pocetlistu() As String
            Get
                Return Me.pocetlistuField
            End Get
            Set
                Me.pocetlistuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-priloh", DataType:="integer", IsNullable:=true)>  _
        Public Property Pocetpriloh() As String
            Get
                Return Me.pocetprilohField
            End Get
            Set
                Me.pocetprilohField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-stran", DataType:="integer", IsNullable:=true)>  _
        Public Property Pocetstran() As String
            Get
                Return Me.pocetstranField
            End Get
            Set
                Me.pocetstranField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-kopii", DataType:="integer", IsNullable:=true)>  _
        Public Property Pocetkopii() As String
            Get
                Return Me.pocetkopiiField
            End Get
            Set
                Me.pocetkopiiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Pocet-listu-priloh", IsNullable:=true)>  _
        Public Property Pocetlistupriloh() As String
            Get
                Return Me.pocetlistuprilohField
            End Get
            Set
                Me.pocetlistuprilohField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Poznamka-k-doruceni", IsNullable:=true)>  _
        Public Property Poznamkakdoruceni() As String
            Get
                Return Me.poznamkakdoruceniField
            End Get
            Set
                Me.poznamkakdoruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-uzlu-podani", IsNullable:=true)>  _
        Public Property Iduzlupodani() As Idsubjektuintext
            Get
                Return Me.iduzlupodaniField
            End Get
            Set
                Me.iduzlupodaniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Poradove-cislo-podani", DataType:="integer")>  _
        Public Property Poradovecislopodani() As String
            Get
                Return Me.poradovecislopodaniField
            End Get
            Set
                Me.poradovecislopodaniField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")>  _
    Public Class XrgEdoruceni
        
        ''' <summary>
        ''' Both dates here are plain Date values with no flag or nil option. They are always
        ''' written, and a missing element on read leaves the minimum Date value with nothing to
        ''' signal absence.
        ''' </summary>
        Private datumprijetiField As Date
        
        ''' <summary>
        ''' Maps to xs:dateTime, keeping the time of day.
        ''' </summary>
        Private datumdoruceniField As Date
        
        ''' <summary>
        ''' A nillable string, so a nil Id-ds-odesilatele element reads as Nothing.
        ''' </summary>
        Private iddsodesilateleField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-prijeti")>  _
        Public Property Datumprijeti() As Date
            Get
                Return Me.datumprijetiField
            End Get
            Set
                Me.datumprijetiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-doruceni")>  _
        Public Property Datumdoruceni() As Date
            Get
                Return Me.datumdoruceniField
            End Get
            Set
                Me.datumdoruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-ds-odesilatele", IsNullable:=true)>  _
        Public Property Iddsodesilatele() As String
            Get
                Return Me.iddsodesilateleField
            End Get
            Set
                Me.iddsodesilateleField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.telvovio.cz/xrg/ssl/wfl-dokument/detail-dokumentu/response/v_1.0.0.0")>  _
    Public Class XrgHistoriedokumentu
        
        ''' <summary>
        ''' One entry of the flattened Historie-dokumentu array. Each instance corresponds to one
        ''' repeated element under the root and carries its own Id-dokumentu.
        ''' </summary>
        Private iddokumentuField As Idsubjektuintext
        
        ''' <summary>
        ''' Nillable, so a nil Text-zmeny element gives Nothing.
        ''' </summary>
        Private textzmenyField As String
        
        Private poznamkaField As String
        
        ''' <summary>
        ''' A dateTime with no Specified flag, so every entry reports a value even when its element
        ''' was missing.
        ''' </summary>
        Private datumzmenyField As Date
        
        Private idzmenuprovedlField As Idsubjektuintext
        
        ''' <summary>
        ''' A Short with no flag: it is always written, defaults to 0, and text outside the Int16
        ''' range fails the whole deserialization.
        ''' </summary>
        Private idktgzmenyField As Short
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-dokumentu")>  _
        Public Property Iddokumentu() As Idsubjektuintext
            Get
                Return Me.iddokumentuField
            End Get
            Set
                Me.iddokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Text-zmeny", IsNullable:=true)>  _
        Public Property Textzmeny() As String
            Get
                Return Me.textzmenyField
            End Get
            Set
                Me.textzmenyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=true)>  _
        Public Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Datum-zmeny")>  _
        Public Property Datumzmeny() As Date
            Get
                Return Me.datumzmenyField
            End Get
            Set
                Me.datumzmenyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-zmenu-provedl")>  _
        Public Property Idzmenuprovedl() As Idsubjektuintext
            Get
                Return Me.idzmenuprovedlField
            End Get
            Set
                Me.idzmenuprovedlField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Id-ktg-zmeny")>  _
        Public Property Idktgzmeny() As Short
            Get
                ' Returns 0 both for an explicit 0 and for a missing Id-ktg-zmeny element, since
                ' no flag records presence.
                Return Me.idktgzmenyField
            End Get
            Set
                Me.idktgzmenyField = value
            End Set
        End Property
    End Class
    
End Namespace
