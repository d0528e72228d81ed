' Declares plain property-bag classes that XmlSerializer maps to and from XML elements and
' attributes; no member holds logic beyond storing a value. tVypraveni ties a tIdentifikator, a
' tAdresat and a tZasilkaInfo together, and tZasilkaInfo nests address lines, choice values and a
' list of tFileLink records, while tProfilSpisuUprava nests tZmocneni, tSouvisejiciSubjekt entries
' and free-form extra XML. Two conventions recur: a Boolean partner named with a Specified suffix
' decides whether a value-typed member is written, and an Object property tagged with several
' XmlElementAttribute entries picks its element name from the runtime type of its value. Callers
' must set each value together with its Specified flag, or the value never reaches the XML.
Imports System.Xml.Serialization

Namespace WseObec

    ''' <summary>
    ''' DebuggerStepThrough makes the debugger step over these accessors instead of into them;
    ''' Serializable also allows runtime serialization besides the XML mapping set by
    ''' XmlTypeAttribute.
    ''' </summary>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tZasilkaInfo

        ''' <summary>
        ''' Nested object for the TextAdresy element; while it is Nothing the serializer writes no
        ''' TextAdresy element at all.
        ''' </summary>
        Private textAdresyField As tZasilkaInfoTextAdresy

        ''' <summary>
        ''' Holds one value of a two-way choice; the element name on the wire depends on the type of
        ''' the object stored here (see Item).
        ''' </summary>
        Private itemField As Object

        ''' <summary>
        ''' Holds one value of a three-way choice; the stored object's type decides whether it is
        ''' written as PostovniSluzby, ZpusobZachazeniId or ZpusobZachazeniText.
        ''' </summary>
        Private item1Field As Object

        ''' <summary>
        ''' Holds one value of the DruhZasilky choice, either the typed identifier or free text.
        ''' </summary>
        Private item2Field As Object

        ''' <summary>
        ''' Backing value for DatumVypraveni; it reaches the XML only when
        ''' datumVypraveniFieldSpecified is True, because a DateTime cannot be Nothing to mark it as
        ''' absent.
        ''' </summary>
        Private datumVypraveniField As System.DateTime

        ''' <summary>
        ''' Presence flag paired with datumVypraveniField; it starts False, so a fresh instance
        ''' omits the date.
        ''' </summary>
        Private datumVypraveniFieldSpecified As Boolean

        ''' <summary>
        ''' Backing value for Vaha; the default 0 is indistinguishable from a real zero, so
        ''' vahaFieldSpecified carries whether it was given.
        ''' </summary>
        Private vahaField As Decimal

        Private vahaFieldSpecified As Boolean

        ''' <summary>
        ''' Backing value for Poplatek, written only while poplatekFieldSpecified is True.
        ''' </summary>
        Private poplatekField As Decimal

        Private poplatekFieldSpecified As Boolean

        ''' <summary>
        ''' String members need no Specified partner: Nothing already makes the serializer leave the
        ''' element out.
        ''' </summary>
        Private podaciCisloField As String

        Private idZasilkyField As String

        ''' <summary>
        ''' Backing value for StavZasilky; like the other flagged members it is emitted only when
        ''' stavZasilkyFieldSpecified is True.
        ''' </summary>
        Private stavZasilkyField As tZasilkaInfoStavZasilky

        Private stavZasilkyFieldSpecified As Boolean

        Private poznamkaField As String

        ''' <summary>
        ''' Backing value for DatumDoruceni, paired with datumDoruceniFieldSpecified in the same way
        ''' as the dispatch date.
        ''' </summary>
        Private datumDoruceniField As System.DateTime

        Private datumDoruceniFieldSpecified As Boolean

        ''' <summary>
        ''' Array behind OdkazyNaSoubory; the property stores and returns this same array reference,
        ''' so edits to its items are seen by every holder of it.
        ''' </summary>
        Private odkazyNaSouboryField As tFileLink()

        ''' <summary>
        ''' Text behind the dmID element; the lower-case name is used as the element name as it
        ''' stands.
        ''' </summary>
        Private dmIDField As String

        '''<remarks/>
        Friend Property TextAdresy() As tZasilkaInfoTextAdresy
            Get
                Return Me.textAdresyField
            End Get
            Set(ByVal value As tZasilkaInfoTextAdresy)
                ' Assigns the reference directly, so the caller and this object share the same
                ' tZasilkaInfoTextAdresy instance afterwards.
                Me.textAdresyField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("ZpusobManipulaceId", GetType(tZasilkaInfoZpusobManipulaceId))>
        <System.Xml.Serialization.XmlElementAttribute("ZpusobManipulaceText", GetType(String))>
        Friend Property Item() As Object
            Get
                ' On write the serializer looks at the runtime type: a
                ' tZasilkaInfoZpusobManipulaceId value goes out as ZpusobManipulaceId and a String
                ' as ZpusobManipulaceText. On read the element name found decides which type lands
                ' here, so callers must test the type before casting.
                Return Me.itemField
            End Get
            Set(ByVal value As Object)
                ' Any object is accepted here without a check; a value whose type matches none of
                ' the listed element mappings only fails later, when XmlSerializer tries to write
                ' it.
                Me.itemField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("PostovniSluzby", GetType(tZasilkaInfoPostovniSluzby))>
        <System.Xml.Serialization.XmlElementAttribute("ZpusobZachazeniId", GetType(tZasilkaInfoZpusobZachazeniId))>
        <System.Xml.Serialization.XmlElementAttribute("ZpusobZachazeniText", GetType(String))>
        Friend Property Item1() As Object
            Get
                ' Three mappings share this slot: a tZasilkaInfoPostovniSluzby object writes
                ' PostovniSluzby, a tZasilkaInfoZpusobZachazeniId writes ZpusobZachazeniId and a
                ' String writes ZpusobZachazeniText; exactly one of them can be carried at a time.
                Return Me.item1Field
            End Get
            Set(ByVal value As Object)
                ' Replacing the value switches the choice; a previously stored alternative is
                ' dropped, not kept alongside.
                Me.item1Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("DruhZasilkyId", GetType(tZasilkaInfoDruhZasilkyId))>
        <System.Xml.Serialization.XmlElementAttribute("DruhZasilkyText", GetType(String))>
        Friend Property Item2() As Object
            Get
                ' A tZasilkaInfoDruhZasilkyId value is written as DruhZasilkyId and a String as
                ' DruhZasilkyText; Nothing writes neither element.
                Return Me.item2Field
            End Get
            Set(ByVal value As Object)
                Me.item2Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Friend Property DatumVypraveni() As System.DateTime
            Get
                ' DataType date makes the serializer write only the calendar date, so a value set
                ' at 14:30 loses its time of day and reads back at midnight.
                Return Me.datumVypraveniField
            End Get
            Set(ByVal value As System.DateTime)
                Me.datumVypraveniField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property DatumVypraveniSpecified() As Boolean
            Get
                ' Marked XmlIgnore so it never appears in the XML itself; the serializer reads it
                ' to decide whether to emit DatumVypraveni and sets it True when that element is
                ' present on read.
                Return Me.datumVypraveniFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                ' Callers must set this True after assigning DatumVypraveni, otherwise the date is
                ' silently dropped from the output.
                Me.datumVypraveniFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Vaha() As Decimal
            Get
                ' No range or sign check is made here; whatever Decimal is stored is written as-is
                ' when VahaSpecified is True.
                Return Me.vahaField
            End Get
            Set(ByVal value As Decimal)
                Me.vahaField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property VahaSpecified() As Boolean
            Get
                ' False on a new instance, so a weight of 0 that is never flagged is not written
                ' and cannot be told apart from a missing one after reading.
                Return Me.vahaFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.vahaFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Poplatek() As Decimal
            Get
                ' Written only when PoplatekSpecified is True; on read an absent element leaves 0
                ' here and the flag False.
                Return Me.poplatekField
            End Get
            Set(ByVal value As Decimal)
                Me.poplatekField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property PoplatekSpecified() As Boolean
            Get
                ' Must be kept in step with Poplatek by the caller; nothing here ties the two
                ' together.
                Return Me.poplatekFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.poplatekFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Friend Property PodaciCislo() As String
            Get
                ' Returned unchanged; Nothing omits the PodaciCislo element and an empty string
                ' writes an empty one.
                Return Me.podaciCisloField
            End Get
            Set(ByVal value As String)
                Me.podaciCisloField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property IdZasilky() As String
            Get
                ' Same rule as PodaciCislo: Nothing means the element is absent.
                Return Me.idZasilkyField
            End Get
            Set(ByVal value As String)
                Me.idZasilkyField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property StavZasilky() As tZasilkaInfoStavZasilky
            Get
                ' Returned without checking StavZasilkySpecified, so a reader must consult that
                ' flag before trusting this value.
                Return Me.stavZasilkyField
            End Get
            Set(ByVal value As tZasilkaInfoStavZasilky)
                Me.stavZasilkyField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property StavZasilkySpecified() As Boolean
            Get
                ' Set True by the serializer when StavZasilky was present in the input XML.
                Return Me.stavZasilkyFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.stavZasilkyFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Poznamka() As String
            Get
                ' Free text with no length limit enforced here.
                Return Me.poznamkaField
            End Get
            Set(ByVal value As String)
                Me.poznamkaField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>
        Friend Property DatumDoruceni() As System.DateTime
            Get
                ' Uses the same date-only mapping as DatumVypraveni, so any time of day is dropped
                ' on write.
                Return Me.datumDoruceniField
            End Get
            Set(ByVal value As System.DateTime)
                Me.datumDoruceniField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property DatumDoruceniSpecified() As Boolean
            Get
                ' Only when this is True does DatumDoruceni reach the XML.
                Return Me.datumDoruceniFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.datumDoruceniFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("dmFileLink", IsNullable:=False)>
        Friend Property OdkazyNaSoubory() As tFileLink()
            Get
                ' XmlArrayItemAttribute writes a wrapping OdkazyNaSoubory element with one
                ' dmFileLink child per entry; IsNullable False means Nothing entries are skipped
                ' rather than written as nil, and a Nothing array omits the wrapper.
                Return Me.odkazyNaSouboryField
            End Get
            Set(ByVal value As tFileLink())
                Me.odkazyNaSouboryField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property dmID() As String
            Get
                ' Plain text value; no format is checked before it is written.
                Return Me.dmIDField
            End Get
            Set(ByVal value As String)
                Me.dmIDField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tZasilkaInfoTextAdresy

        ''' <summary>
        ''' Eight fixed slots for address text, each mapped to its own AdresaRadek element in
        ''' declaration order.
        ''' </summary>
        Private adresaRadek1Field As String

        Private adresaRadek2Field As String

        Private adresaRadek3Field As String

        Private adresaRadek4Field As String

        Private adresaRadek5Field As String

        Private adresaRadek6Field As String

        Private adresaRadek7Field As String

        Private adresaRadek8Field As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek1() As String
            Get
                ' IsNullable True changes how Nothing is handled: instead of leaving the element
                ' out, the serializer writes it with xsi:nil set, so all eight AdresaRadek
                ' elements are always present and a nil one reads back as Nothing.
                Return Me.adresaRadek1Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek1Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek2() As String
            Get
                ' Same nil handling as AdresaRadek1; an empty string is written as an empty
                ' element, not as nil.
                Return Me.adresaRadek2Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek2Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek3() As String
            Get
                ' Line three follows the same rule: Nothing becomes a nil element, not an omitted
                ' one.
                Return Me.adresaRadek3Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek3Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek4() As String
            Get
                Return Me.adresaRadek4Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek4Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek5() As String
            Get
                Return Me.adresaRadek5Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek5Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek6() As String
            Get
                ' Slots are independent; nothing shifts later lines up when an earlier one is
                ' Nothing.
                Return Me.adresaRadek6Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek6Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek7() As String
            Get
                Return Me.adresaRadek7Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek7Field = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(IsNullable:=True)>
        Friend Property AdresaRadek8() As String
            Get
                ' Last slot; there is no ninth line, so text beyond eight lines has nowhere to go
                ' in this shape.
                Return Me.adresaRadek8Field
            End Get
            Set(ByVal value As String)
                Me.adresaRadek8Field = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tZasilkaInfoPostovniSluzby

        ''' <summary>
        ''' Array of identifier values; each entry becomes its own PostovniSluzbaId element directly
        ''' inside the parent, with no wrapper.
        ''' </summary>
        Private postovniSluzbaIdField As tZasilkaInfoPostovniSluzbyPostovniSluzbaId()

        ''' <summary>
        ''' Array of free-text values, each written as a separate PostovniSluzbaText element.
        ''' </summary>
        Private postovniSluzbaTextField As String()

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("PostovniSluzbaId")>
        Friend Property PostovniSluzbaId() As tZasilkaInfoPostovniSluzbyPostovniSluzbaId()
            Get
                ' XmlElementAttribute on an array flattens it into repeated sibling elements; an
                ' array of three yields three PostovniSluzbaId elements in a row.
                Return Me.postovniSluzbaIdField
            End Get
            Set(ByVal value As tZasilkaInfoPostovniSluzbyPostovniSluzbaId())
                Me.postovniSluzbaIdField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("PostovniSluzbaText")>
        Friend Property PostovniSluzbaText() As String()
            Get
                ' Members are written in declaration order, so all PostovniSluzbaId elements come
                ' before any PostovniSluzbaText element; the two arrays are independent and may
                ' differ in length.
                Return Me.postovniSluzbaTextField
            End Get
            Set(ByVal value As String())
                Me.postovniSluzbaTextField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tFileLink

        ''' <summary>
        ''' Only member written as a child element; the other four members of tFileLink become
        ''' attributes of the dmFileLink element.
        ''' </summary>
        Private identifikatorField As tIdentifikator

        ''' <summary>
        ''' Value-typed attribute without a Specified partner, so it is always written, even when
        ''' never assigned.
        ''' </summary>
        Private dmFileMetaTypeField As tFileLinkDmFileMetaType

        Private dmFileGuidField As String

        Private dmUpFileGuidField As String

        Private dmFileDescrField As String

        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set(ByVal value As tIdentifikator)
                Me.identifikatorField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property dmFileMetaType() As tFileLinkDmFileMetaType
            Get
                ' XmlAttributeAttribute places the value on the element itself rather than in a
                ' child element.
                Return Me.dmFileMetaTypeField
            End Get
            Set(ByVal value As tFileLinkDmFileMetaType)
                Me.dmFileMetaTypeField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property dmFileGuid() As String
            Get
                ' Held as text, so the serializer does not check that it has any GUID form;
                ' Nothing omits the attribute.
                Return Me.dmFileGuidField
            End Get
            Set(ByVal value As String)
                Me.dmFileGuidField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property dmUpFileGuid() As String
            Get
                ' Independent of dmFileGuid; nothing here checks that it names another file.
                Return Me.dmUpFileGuidField
            End Get
            Set(ByVal value As String)
                Me.dmUpFileGuidField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Friend Property dmFileDescr() As String
            Get
                ' Attribute text; Nothing leaves the attribute off.
                Return Me.dmFileDescrField
            End Get
            Set(ByVal value As String)
                Me.dmFileDescrField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tObalkaVypraveni

        ''' <summary>
        ''' AnonymousType True means this shape has no named schema type of its own and sits inline
        ''' in the element that uses it.
        ''' </summary>
        Private identifikatorField As tIdentifikator

        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set(ByVal value As tIdentifikator)
                Me.identifikatorField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tIdSpisu

        ''' <summary>
        ''' Identifier of the item, written as the Identifikator child element.
        ''' </summary>
        Private identifikatorField As tIdentifikator

        ''' <summary>
        ''' Optional free-form extension block; Nothing omits the DoplnujiciData element.
        ''' </summary>
        Private doplnujiciDataField As tDoplnujiciData

        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set(ByVal value As tIdentifikator)
                Me.identifikatorField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set(ByVal value As tDoplnujiciData)
                Me.doplnujiciDataField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tDoplnujiciData

        ''' <summary>
        ''' Collects arbitrary child XML elements that no typed member describes.
        ''' </summary>
        Private anyField As System.Xml.XmlElement()

        '''<remarks/>
        <System.Xml.Serialization.XmlAnyElementAttribute()>
        Friend Property Any() As System.Xml.XmlElement()
            Get
                ' XmlAnyElementAttribute with no name filter makes every child element of
                ' DoplnujiciData land here on read and be written back verbatim, so unknown
                ' content survives a read-write round trip.
                Return Me.anyField
            End Get
            Set(ByVal value As System.Xml.XmlElement())
                Me.anyField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tProfilSpisuUprava

        ''' <summary>
        ''' Identifier written first, since members serialize in declaration order.
        ''' </summary>
        Private identifikatorField As tIdentifikator

        Private barCodeField As String

        Private nazevField As String

        Private popisField As String

        Private cisloJednaciField As String

        Private spisovaZnackaField As String

        ''' <summary>
        ''' Backing value for PodaciDenikPoradi; paired with podaciDenikPoradiFieldSpecified because
        ''' an Integer cannot be Nothing.
        ''' </summary>
        Private podaciDenikPoradiField As Integer

        Private podaciDenikPoradiFieldSpecified As Boolean

        Private podaciDenikRokField As String

        Private podaciDenikField As String

        ''' <summary>
        ''' DateTime with no Specified partner, so it is always written; an instance never assigned
        ''' emits DateTime.MinValue.
        ''' </summary>
        Private datumCasVytvoreniField As System.DateTime

        Private typDokumentuField As String

        Private spisovyPlanField As String

        Private spisovyZnakField As String

        ''' <summary>
        ''' Value typed with tProfilDokumentuUpravaSkartacniZnak even though it lives in this class;
        ''' written only when skartacniZnakFieldSpecified is True.
        ''' </summary>
        Private skartacniZnakField As tProfilDokumentuUpravaSkartacniZnak

        Private skartacniZnakFieldSpecified As Boolean

        ''' <summary>
        ''' UShort limits the value to 0 through 65535; larger numbers in the input XML fail to
        ''' deserialize.
        ''' </summary>
        Private skartacniLhutaField As UShort

        Private skartacniLhutaFieldSpecified As Boolean

        Private poznamkaField As String

        ''' <summary>
        ''' Nested object whose own type maps to a different XML namespace than this class.
        ''' </summary>
        Private zmocneniField As tZmocneni

        ''' <summary>
        ''' Array whose items are written in another XML namespace than the wrapping
        ''' SouvisejiciSubjekty element.
        ''' </summary>
        Private souvisejiciSubjektyField As tSouvisejiciSubjekt()

        ''' <summary>
        ''' Free-form extension data using tDoplnujiciDataSpis, which captures any child elements.
        ''' </summary>
        Private doplnujiciDataField As tDoplnujiciDataSpis

        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set(ByVal value As tIdentifikator)
                Me.identifikatorField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property BarCode() As String
            Get
                Return Me.barCodeField
            End Get
            Set(ByVal value As String)
                Me.barCodeField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Nazev() As String
            Get
                Return Me.nazevField
            End Get
            Set(ByVal value As String)
                Me.nazevField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Popis() As String
            Get
                Return Me.popisField
            End Get
            Set(ByVal value As String)
                Me.popisField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property CisloJednaci() As String
            Get
                Return Me.cisloJednaciField
            End Get
            Set(ByVal value As String)
                Me.cisloJednaciField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property SpisovaZnacka() As String
            Get
                Return Me.spisovaZnackaField
            End Get
            Set(ByVal value As String)
                Me.spisovaZnackaField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property PodaciDenikPoradi() As Integer
            Get
                ' Returned without consulting PodaciDenikPoradiSpecified; 0 may mean either a real
                ' 0 or an absent element.
                Return Me.podaciDenikPoradiField
            End Get
            Set(ByVal value As Integer)
                Me.podaciDenikPoradiField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property PodaciDenikPoradiSpecified() As Boolean
            Get
                Return Me.podaciDenikPoradiFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                ' Set True by the caller together with PodaciDenikPoradi, or the number is left
                ' out.
                Me.podaciDenikPoradiFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gYear")>
        Friend Property PodaciDenikRok() As String
            Get
                ' Held as a String but mapped with DataType gYear, so the text must be a bare year
                ' such as 2000 to match the schema type.
                Return Me.podaciDenikRokField
            End Get
            Set(ByVal value As String)
                Me.podaciDenikRokField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property PodaciDenik() As String
            Get
                Return Me.podaciDenikField
            End Get
            Set(ByVal value As String)
                Me.podaciDenikField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DatumCasVytvoreni() As System.DateTime
            Get
                ' Written with both date and time, unlike the date-only members of tZasilkaInfo.
                Return Me.datumCasVytvoreniField
            End Get
            Set(ByVal value As System.DateTime)
                Me.datumCasVytvoreniField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property TypDokumentu() As String
            Get
                Return Me.typDokumentuField
            End Get
            Set(ByVal value As String)
                Me.typDokumentuField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property SpisovyPlan() As String
            Get
                Return Me.spisovyPlanField
            End Get
            Set(ByVal value As String)
                Me.spisovyPlanField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property SpisovyZnak() As String
            Get
                Return Me.spisovyZnakField
            End Get
            Set(ByVal value As String)
                Me.spisovyZnakField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property SkartacniZnak() As tProfilDokumentuUpravaSkartacniZnak
            Get
                ' Meaningful only while SkartacniZnakSpecified is True.
                Return Me.skartacniZnakField
            End Get
            Set(ByVal value As tProfilDokumentuUpravaSkartacniZnak)
                Me.skartacniZnakField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property SkartacniZnakSpecified() As Boolean
            Get
                Return Me.skartacniZnakFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                Me.skartacniZnakFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Friend Property SkartacniLhuta() As UShort
            Get
                ' Unsigned 16-bit, so assigning a negative or oversized number is impossible from
                ' VB without a conversion error at the caller.
                Return Me.skartacniLhutaField
            End Get
            Set(ByVal value As UShort)
                Me.skartacniLhutaField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Friend Property SkartacniLhutaSpecified() As Boolean
            Get
                Return Me.skartacniLhutaFieldSpecified
            End Get
            Set(ByVal value As Boolean)
                ' Without this flag set True the SkartacniLhuta element is omitted.
                Me.skartacniLhutaFieldSpecified = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set(ByVal value As String)
                Me.poznamkaField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Zmocneni() As tZmocneni
            Get
                Return Me.zmocneniField
            End Get
            Set(ByVal value As tZmocneni)
                ' Stores the reference; Nothing omits the Zmocneni element entirely.
                Me.zmocneniField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("SouvisejiciSubjekt", [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0", IsNullable:=False)>
        Friend Property SouvisejiciSubjekty() As tSouvisejiciSubjekt()
            Get
                ' XmlArrayItemAttribute names each entry SouvisejiciSubjekt under its own
                ' namespace, and IsNullable False skips Nothing entries instead of writing nil
                ' elements.
                Return Me.souvisejiciSubjektyField
            End Get
            Set(ByVal value As tSouvisejiciSubjekt())
                Me.souvisejiciSubjektyField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciDataSpis
            Get
                ' Extension block; see tDoplnujiciDataSpis for how its content is kept.
                Return Me.doplnujiciDataField
            End Get
            Set(ByVal value As tDoplnujiciDataSpis)
                Me.doplnujiciDataField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tZmocneni

        ''' <summary>
        ''' Five text members describing a legal reference, all serialized in the namespace set on
        ''' this class.
        ''' </summary>
        Private legalTitleLawField As String

        Private legalTitleYearField As String

        Private legalTitleSectField As String

        Private legalTitleParField As String

        Private legalTitlePointField As String

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>
        Friend Property LegalTitleLaw() As String
            Get
                ' DataType integer with a String holder means the schema value is unbounded and no
                ' .NET integer range applies, but the text must still be whole-number digits such
                ' as 128.
                Return Me.legalTitleLawField
            End Get
            Set(ByVal value As String)
                Me.legalTitleLawField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>
        Friend Property LegalTitleYear() As String
            Get
                ' Same integer mapping as LegalTitleLaw; a value such as 1999 is kept as text.
                Return Me.legalTitleYearField
            End Get
            Set(ByVal value As String)
                Me.legalTitleYearField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property LegalTitleSect() As String
            Get
                ' Plain text, so it may carry non-numeric content unlike the two integer-typed
                ' members.
                Return Me.legalTitleSectField
            End Get
            Set(ByVal value As String)
                Me.legalTitleSectField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property LegalTitlePar() As String
            Get
                Return Me.legalTitleParField
            End Get
            Set(ByVal value As String)
                Me.legalTitleParField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property LegalTitlePoint() As String
            Get
                Return Me.legalTitlePointField
            End Get
            Set(ByVal value As String)
                Me.legalTitlePointField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://mvcr.cz/ess/v_1.0.0.0")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tSouvisejiciSubjekt

        ''' <summary>
        ''' Single nested subject, written as the Subjekt child element.
        ''' </summary>
        Private subjektField As tSubjekt

        ''' <summary>
        ''' Any number of reason strings, flattened into repeated Duvodvazby elements.
        ''' </summary>
        Private duvodvazbyField As String()

        '''<remarks/>
        Friend Property Subjekt() As tSubjekt
            Get
                Return Me.subjektField
            End Get
            Set(ByVal value As tSubjekt)
                Me.subjektField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Duvodvazby")>
        Friend Property Duvodvazby() As String()
            Get
                ' An array of two strings writes two Duvodvazby siblings; Nothing writes none.
                Return Me.duvodvazbyField
            End Get
            Set(ByVal value As String())
                Me.duvodvazbyField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tDoplnujiciDataSpis

        ''' <summary>
        ''' Same catch-all shape as tDoplnujiciData, kept as a separate type for the profile
        ''' extension block.
        ''' </summary>
        Private anyField As System.Xml.XmlElement()

        '''<remarks/>
        <System.Xml.Serialization.XmlAnyElementAttribute()>
        Friend Property Any() As System.Xml.XmlElement()
            Get
                ' Every child element read into DoplnujiciData is stored here and written back
                ' unchanged.
                Return Me.anyField
            End Get
            Set(ByVal value As System.Xml.XmlElement())
                Me.anyField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tSouvisejiciDokument

        ''' <summary>
        ''' Identifier of the related item, written first.
        ''' </summary>
        Private identifikatorField As tIdentifikator

        ''' <summary>
        ''' Value-typed reason code with no Specified partner, so it is always emitted, even when
        ''' never assigned.
        ''' </summary>
        Private duvodIdField As tSouvisejiciDokumentDuvodId

        ''' <summary>
        ''' Optional free-text reason; Nothing omits it while DuvodId is still written.
        ''' </summary>
        Private duvodTextField As String

        Private doplnujiciDataField As tDoplnujiciData

        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set(ByVal value As tIdentifikator)
                Me.identifikatorField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DuvodId() As tSouvisejiciDokumentDuvodId
            Get
                Return Me.duvodIdField
            End Get
            Set(ByVal value As tSouvisejiciDokumentDuvodId)
                Me.duvodIdField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DuvodText() As String
            Get
                Return Me.duvodTextField
            End Get
            Set(ByVal value As String)
                Me.duvodTextField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciData
            Get
                Return Me.doplnujiciDataField
            End Get
            Set(ByVal value As tDoplnujiciData)
                Me.doplnujiciDataField = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <DebuggerStepThrough()>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015")>
    <System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>
    <System.SerializableAttribute()>
    <System.ComponentModel.DesignerCategoryAttribute("code")>
    Friend Class tVypraveni

        ''' <summary>
        ''' Identifier of the dispatch record, written as the first child element.
        ''' </summary>
        Private identifikatorField As tIdentifikator

        ''' <summary>
        ''' Recipient data, written as the Adresat child element; Nothing omits it.
        ''' </summary>
        Private adresatField As tAdresat

        ''' <summary>
        ''' Shipment details; nested choices, dates and file links serialize through the rules of
        ''' tZasilkaInfo.
        ''' </summary>
        Private zasilkaInfoField As tZasilkaInfo

        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                Return Me.identifikatorField
            End Get
            Set(ByVal value As tIdentifikator)
                Me.identifikatorField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property Adresat() As tAdresat
            Get
                Return Me.adresatField
            End Get
            Set(ByVal value As tAdresat)
                Me.adresatField = value
            End Set
        End Property

        '''<remarks/>
        Friend Property ZasilkaInfo() As tZasilkaInfo
            Get
                ' Returns the shared instance, so changes made through it alter what this record
                ' serializes.
                Return Me.zasilkaInfoField
            End Get
            Set(ByVal value As tZasilkaInfo)
                Me.zasilkaInfoField = value
            End Set
        End Property
    End Class

End Namespace
