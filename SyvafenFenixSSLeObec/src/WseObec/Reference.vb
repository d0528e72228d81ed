' Declares XML-mapped data classes for profile records and for the two messages that carry them.
' The only logic is the tProfilDokumentu constructor; everything else stores values.
' tProfilDokumentu is the widest record. tProfilDokumentuUprava repeats its first block of fields,
' and tProfilSpisu repeats a shorter part of that block plus the dated tail. tProfilSpisu also
' adds a DokumentyVlozene list whose entries embed either an id reference or a whole
' tProfilDokumentu. DokumentPostoupeni and DokumentUprava each wrap one profile with a tAutorizace
' record and an integer UdalostId mapped as an attribute. Optional value-type members pair with
' XmlIgnore'd ...Specified flags, so callers must set each flag along with its value.
Option Strict On
Option Explicit On


Namespace WseObec
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tProfilDokumentu
        
        ''' <summary>
        ''' Backing fields for tProfilDokumentu, reached only through the Friend property of the
        ''' same name. identifikatorField is filled by the constructor at the end of the class, so a
        ''' new instance returns a live tIdentifikator from Identifikator until a caller replaces
        ''' it.
        ''' </summary>
        Private identifikatorField As tIdentifikator
        
        Private barCodeField As String
        
        Private nazevField As String
        
        Private popisField As String
        
        Private cisloJednaciField As String
        
        Private spisovaZnackaField As String
        
        ''' <summary>
        ''' An Integer can never be Nothing, so its default of 0 cannot signal a missing ordinal.
        ''' Absence is tracked by podaciDenikPoradiFieldSpecified instead, and 0 stays an ordinary
        ''' stored number.
        ''' </summary>
        Private podaciDenikPoradiField As Integer
        
        ''' <summary>
        ''' Starts False, so the ordinal counts as absent until PodaciDenikPoradiSpecified is set to
        ''' True. Assigning PodaciDenikPoradi alone never changes this flag, as the setter below
        ''' shows.
        ''' </summary>
        Private podaciDenikPoradiFieldSpecified As Boolean
        
        ''' <summary>
        ''' Held as text because its property maps it with the gYear data type. No parsing or range
        ''' check happens here, so whatever string is assigned is stored and returned unchanged.
        ''' </summary>
        Private podaciDenikRokField As String
        
        Private podaciDenikField As String
        
        ''' <summary>
        ''' Unlike the four later timestamps, this Date has no Specified partner, so nothing in the
        ''' mapping can mark it absent. An instance whose creation time was never assigned carries
        ''' the default Date value.
        ''' </summary>
        Private datumCasVytvoreniField As Date
        
        Private typDokumentuField As String
        
        Private spisovyPlanField As String
        
        Private spisovyZnakField As String
        
        ''' <summary>
        ''' Uses the tProfilDokumentuUpravaSkartacniZnak type, the same type tProfilDokumentuUprava
        ''' and tProfilSpisu use for their SkartacniZnak. A value can therefore be copied between
        ''' the three profiles by plain assignment, with no conversion.
        ''' </summary>
        Private skartacniZnakField As tProfilDokumentuUpravaSkartacniZnak
        
        Private skartacniZnakFieldSpecified As Boolean
        
        ''' <summary>
        ''' UShort limits the stored period to 0 through 65535. Under Option Strict, an Integer must
        ''' be converted explicitly before it is assigned here, and that conversion throws
        ''' OverflowException for a negative or larger value. Presence is carried separately by
        ''' skartacniLhutaFieldSpecified.
        ''' </summary>
        Private skartacniLhutaField As UShort
        
        Private skartacniLhutaFieldSpecified As Boolean
        
        Private poznamkaField As String
        
        Private zmocneniField As tZmocneni
        
        ''' <summary>
        ''' Nothing and a zero-length array are different states here. The property maps the array
        ''' as a container element whose items are named SouvisejiciSubjekt in a second namespace,
        ''' distinct from the one on this class.
        ''' </summary>
        Private souvisejiciSubjektyField() As tSouvisejiciSubjekt
        
        Private cjOdesilatelField As String
        
        ''' <summary>
        ''' pocetListuField and pocetPrilohField are plain Integer counts with no Specified flags,
        ''' so they default to 0 and cannot be marked absent. Nothing here checks that they are
        ''' non-negative or that pocetPrilohField agrees with the length of any array on this class.
        ''' </summary>
        Private pocetListuField As Integer
        
        Private pocetPrilohField As Integer
        
        Private druhPrilohField As String
        
        ''' <summary>
        ''' Points at a tDoplnujiciDataDokument whose Any array carries extension elements. The
        ''' constructor fills this field, so callers can set DoplnujiciData.Any without first
        ''' creating the container.
        ''' </summary>
        Private doplnujiciDataField As tDoplnujiciDataDokument
        
        ''' <summary>
        ''' A single nested object rather than an array, so at most one sender and shipment pair can
        ''' be recorded per profile.
        ''' </summary>
        Private doruceniField As tProfilDokumentuDoruceni
        
        ''' <summary>
        ''' Mapped as repeated Vypraveni elements with no wrapper. odkazyNaSouboryField and
        ''' souvisejiciSubjektyField, by contrast, are declared with XmlArrayItem and so sit inside
        ''' a container element named after their property.
        ''' </summary>
        Private vypraveniField() As tVypraveni
        
        Private odkazyNaSouboryField() As tFileLink
        
        Private souvisejiciDokumentField() As tSouvisejiciDokument
        
        Private vlastniKdoField As String
        
        ''' <summary>
        ''' This status has no Specified flag, so unlike the four timestamps that follow it cannot
        ''' be marked absent and is always part of the mapped record.
        ''' </summary>
        Private stavDokumentuField As tProfilDokumentuStavDokumentu
        
        ''' <summary>
        ''' Each of the four closing timestamps pairs with a Boolean flag because a Date cannot be
        ''' Nothing. Code recording one of these events must assign both the Date and its
        ''' ...Specified flag, and code reading one should check the flag before trusting the Date.
        ''' </summary>
        Private datumCasVyrizeniField As Date
        
        Private datumCasVyrizeniFieldSpecified As Boolean
        
        Private datumCasUzavreniField As Date
        
        Private datumCasUzavreniFieldSpecified As Boolean
        
        Private datumCasPredaniDoSpisovnyField As Date
        
        Private datumCasPredaniDoSpisovnyFieldSpecified As Boolean
        
        Private datumCasPredaniDoArchivuNeboSkartaceField As Date
        
        Private datumCasPredaniDoArchivuNeboSkartaceFieldSpecified As Boolean
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                ' Returns the stored reference itself, not a copy, so edits made through the
                ' returned tIdentifikator change this profile directly.
                Return Me.identifikatorField
            End Get
            Set
                ' Accepts Nothing, which discards the instance the constructor created. Later
                ' reads of Identifikator then return Nothing.
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property BarCode() As String
            Get
                Return Me.barCodeField
            End Get
            Set
                Me.barCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Nazev() As String
            Get
                Return Me.nazevField
            End Get
            Set
                Me.nazevField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Popis() As String
            Get
                Return Me.popisField
            End Get
            Set
                Me.popisField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property CisloJednaci() As String
            Get
                Return Me.cisloJednaciField
            End Get
            Set
                Me.cisloJednaciField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovaZnacka() As String
            Get
                Return Me.spisovaZnackaField
            End Get
            Set
                Me.spisovaZnackaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PodaciDenikPoradi() As Integer
            Get
                ' Returns 0 both when nothing was ever assigned and when 0 was assigned. Check
                ' PodaciDenikPoradiSpecified to tell the two cases apart.
                Return Me.podaciDenikPoradiField
            End Get
            Set
                ' Stores the number only. PodaciDenikPoradiSpecified keeps its previous value, so
                ' setting the ordinal without the flag leaves it marked absent.
                Me.podaciDenikPoradiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property PodaciDenikPoradiSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML itself. Under the serializer's
                ' XxxSpecified naming convention, it is the switch that decides whether
                ' PodaciDenikPoradi takes part in the mapped data.
                Return Me.podaciDenikPoradiFieldSpecified
            End Get
            Set
                Me.podaciDenikPoradiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gYear")>  _
        Friend Property PodaciDenikRok() As String
            Get
                ' Returns exactly the text that was last assigned, or Nothing if no value was ever
                ' set. The gYear data type applies only to the XML mapping, not to this getter.
                Return Me.podaciDenikRokField
            End Get
            Set
                Me.podaciDenikRokField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PodaciDenik() As String
            Get
                Return Me.podaciDenikField
            End Get
            Set
                Me.podaciDenikField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasVytvoreni() As Date
            Get
                Return Me.datumCasVytvoreniField
            End Get
            Set
                Me.datumCasVytvoreniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property TypDokumentu() As String
            Get
                ' Free text with no lookup or validation on either side of the property.
                Return Me.typDokumentuField
            End Get
            Set
                Me.typDokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovyPlan() As String
            Get
                Return Me.spisovyPlanField
            End Get
            Set
                Me.spisovyPlanField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovyZnak() As String
            Get
                Return Me.spisovyZnakField
            End Get
            Set
                Me.spisovyZnakField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SkartacniZnak() As tProfilDokumentuUpravaSkartacniZnak
            Get
                ' Meaningful only when SkartacniZnakSpecified is True. Otherwise it returns the
                ' type's default value, which cannot be told apart from a deliberately chosen
                ' default.
                Return Me.skartacniZnakField
            End Get
            Set
                Me.skartacniZnakField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property SkartacniZnakSpecified() As Boolean
            Get
                ' XmlIgnore'd presence flag for SkartacniZnak, following the same Specified
                ' convention as PodaciDenikPoradiSpecified.
                Return Me.skartacniZnakFieldSpecified
            End Get
            Set
                Me.skartacniZnakFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SkartacniLhuta() As UShort
            Get
                Return Me.skartacniLhutaField
            End Get
            Set
                ' Writing the period does not mark it present. SkartacniLhutaSpecified must also
                ' be set to True, for example both 10 and True, before it counts as given.
                Me.skartacniLhutaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property SkartacniLhutaSpecified() As Boolean
            Get
                ' Presence flag for SkartacniLhuta. It defaults to False, so an instance that
                ' never set it treats the period as absent even if SkartacniLhuta holds a non-zero
                ' number.
                Return Me.skartacniLhutaFieldSpecified
            End Get
            Set
                Me.skartacniLhutaFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Zmocneni() As tZmocneni
            Get
                ' Returns the stored tZmocneni reference, Nothing unless a caller assigned one,
                ' because the constructor pre-creates only Identifikator and DoplnujiciData.
                Return Me.zmocneniField
            End Get
            Set
                Me.zmocneniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("SouvisejiciSubjekt", [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0", IsNullable:=false)>  _
        Friend Property SouvisejiciSubjekty() As tSouvisejiciSubjekt()
            Get
                ' Hands out the live array, so changing an element through the result changes this
                ' profile. Growing or shrinking the list requires building a new array and
                ' assigning it through the setter.
                Return Me.souvisejiciSubjektyField
            End Get
            Set
                ' IsNullable false on the item mapping declares that Nothing entries are not
                ' written as explicit nil elements.
                Me.souvisejiciSubjektyField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property CjOdesilatel() As String
            Get
                Return Me.cjOdesilatelField
            End Get
            Set
                Me.cjOdesilatelField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PocetListu() As Integer
            Get
                ' Returns 0 when never assigned, the same as a deliberate zero, because there is
                ' no presence flag for this count.
                Return Me.pocetListuField
            End Get
            Set
                Me.pocetListuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PocetPriloh() As Integer
            Get
                Return Me.pocetPrilohField
            End Get
            Set
                Me.pocetPrilohField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DruhPriloh() As String
            Get
                Return Me.druhPrilohField
            End Get
            Set
                Me.druhPrilohField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciDataDokument
            Get
                ' Returns the container created by the constructor unless a caller replaced it.
                ' Its Any array starts as Nothing, not empty.
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Doruceni() As tProfilDokumentuDoruceni
            Get
                ' Nothing until assigned. Readers must check for Nothing before reaching into
                ' Odesilatel or ZasilkaInfo.
                Return Me.doruceniField
            End Get
            Set
                Me.doruceniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Vypraveni")>  _
        Friend Property Vypraveni() As tVypraveni()
            Get
                ' Each array entry becomes its own Vypraveni element in array order. A Nothing
                ' array means no such elements at all.
                Return Me.vypraveniField
            End Get
            Set
                Me.vypraveniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("dmFileLink", IsNullable:=false)>  _
        Friend Property OdkazyNaSoubory() As tFileLink()
            Get
                ' Entries map as dmFileLink items inside a container named after this property.
                ' Like SouvisejiciSubjekty, this returns the live array rather than a copy.
                Return Me.odkazyNaSouboryField
            End Get
            Set
                Me.odkazyNaSouboryField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("SouvisejiciDokument")>  _
        Friend Property SouvisejiciDokument() As tSouvisejiciDokument()
            Get
                ' Repeated SouvisejiciDokument elements with no wrapper, the same layout as
                ' Vypraveni.
                Return Me.souvisejiciDokumentField
            End Get
            Set
                Me.souvisejiciDokumentField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property VlastniKdo() As String
            Get
                ' Free-text owner value, stored and returned unchanged.
                Return Me.vlastniKdoField
            End Get
            Set
                Me.vlastniKdoField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property StavDokumentu() As tProfilDokumentuStavDokumentu
            Get
                ' Status of the document itself. tProfilSpisu uses a separate
                ' tProfilSpisuStavSpisu type, so a status value cannot be assigned across the two
                ' classes directly.
                Return Me.stavDokumentuField
            End Get
            Set
                Me.stavDokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasVyrizeni() As Date
            Get
                Return Me.datumCasVyrizeniField
            End Get
            Set
                ' Like the other optional dates, setting this leaves DatumCasVyrizeniSpecified
                ' untouched. Assign both to record the event.
                Me.datumCasVyrizeniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasVyrizeniSpecified() As Boolean
            Get
                ' XmlIgnore'd flag for DatumCasVyrizeni. While it is False, the Date value should
                ' be read as not given, whatever it holds.
                Return Me.datumCasVyrizeniFieldSpecified
            End Get
            Set
                Me.datumCasVyrizeniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasUzavreni() As Date
            Get
                Return Me.datumCasUzavreniField
            End Get
            Set
                ' Stores the Date only. DatumCasUzavreniSpecified has to be set separately for the
                ' value to count as present.
                Me.datumCasUzavreniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasUzavreniSpecified() As Boolean
            Get
                ' Presence flag for DatumCasUzavreni, defaulting to False on a new instance.
                Return Me.datumCasUzavreniFieldSpecified
            End Get
            Set
                Me.datumCasUzavreniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasPredaniDoSpisovny() As Date
            Get
                Return Me.datumCasPredaniDoSpisovnyField
            End Get
            Set
                ' Stores the Date only. Pair it with DatumCasPredaniDoSpisovnySpecified set to
                ' True.
                Me.datumCasPredaniDoSpisovnyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasPredaniDoSpisovnySpecified() As Boolean
            Get
                ' Presence flag for DatumCasPredaniDoSpisovny, following the same Specified
                ' convention as the other dates.
                Return Me.datumCasPredaniDoSpisovnyFieldSpecified
            End Get
            Set
                Me.datumCasPredaniDoSpisovnyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasPredaniDoArchivuNeboSkartace() As Date
            Get
                Return Me.datumCasPredaniDoArchivuNeboSkartaceField
            End Get
            Set
                ' Stores the Date only. Pair it with DatumCasPredaniDoArchivuNeboSkartaceSpecified
                ' set to True.
                Me.datumCasPredaniDoArchivuNeboSkartaceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasPredaniDoArchivuNeboSkartaceSpecified() As Boolean
            Get
                ' Presence flag for the last of the four optional timestamps. It is XmlIgnore'd
                ' like the others, so it never appears as an element of its own.
                Return Me.datumCasPredaniDoArchivuNeboSkartaceFieldSpecified
            End Get
            Set
                Me.datumCasPredaniDoArchivuNeboSkartaceFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Pre-creates the two nested objects so callers can assign into Identifikator and
        ''' DoplnujiciData without a Nothing check first. At construction every other
        ''' reference-typed field is Nothing, every Integer and UShort is 0, every Date holds the
        ''' default value, and every ...Specified flag is False.
        ''' </summary>
        Public Sub New()
            ' Assigns through the property rather than the field. The effect is the same, because
            ' each setter here only stores the value.
            DoplnujiciData = New tDoplnujiciDataDokument()
            Identifikator = New tIdentifikator()
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tDoplnujiciDataDokument
        
        ''' <summary>
        ''' XmlAnyElement lets this array hold arbitrary XML elements that the rest of the type does
        ''' not describe, so extension data travels as raw XmlElement nodes. It starts as Nothing,
        ''' and callers must build and assign a new array to add elements.
        ''' </summary>
        Private anyField() As System.Xml.XmlElement
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAnyElementAttribute()>  _
        Friend Property Any() As System.Xml.XmlElement()
            Get
                ' Returns the live array of nodes, so editing a returned XmlElement changes the
                ' data held by this object.
                Return Me.anyField
            End Get
            Set
                Me.anyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tProfilDokumentuDoruceni
        
        ''' <summary>
        ''' Anonymous schema type used only as tProfilDokumentu.Doruceni. It groups one tAdresat
        ''' sender with one tZasilkaInfo. Both references start as Nothing and are filled only
        ''' through their setters.
        ''' </summary>
        Private odesilatelField As tAdresat
        
        Private zasilkaInfoField As tZasilkaInfo
        
        '''<remarks/>
        Friend Property Odesilatel() As tAdresat
            Get
                Return Me.odesilatelField
            End Get
            Set
                Me.odesilatelField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property ZasilkaInfo() As tZasilkaInfo
            Get
                ' Returns Nothing unless ZasilkaInfo was assigned. Callers must not assume a
                ' delivery record always carries shipment details.
                Return Me.zasilkaInfoField
            End Get
            Set
                Me.zasilkaInfoField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tProfilSpisu
        
        ''' <summary>
        ''' tProfilSpisu repeats tProfilDokumentu's fields from identifikatorField through
        ''' souvisejiciSubjektyField with the same types and mappings, so those values can be copied
        ''' across one assignment at a time. It omits cjOdesilatelField, the two counts and
        ''' druhPrilohField, then adds its own method, extension, inserted-document and status
        ''' fields before the same four dated events.
        ''' </summary>
        Private identifikatorField As tIdentifikator
        
        Private barCodeField As String
        
        Private nazevField As String
        
        Private popisField As String
        
        Private cisloJednaciField As String
        
        Private spisovaZnackaField As String
        
        Private podaciDenikPoradiField As Integer
        
        Private podaciDenikPoradiFieldSpecified As Boolean
        
        Private podaciDenikRokField As String
        
        Private podaciDenikField As String
        
        Private datumCasVytvoreniField As Date
        
        Private typDokumentuField As String
        
        Private spisovyPlanField As String
        
        Private spisovyZnakField As String
        
        ''' <summary>
        ''' Reuses the tProfilDokumentuUpravaSkartacniZnak type, so a value read from a document
        ''' profile can be assigned here unchanged.
        ''' </summary>
        Private skartacniZnakField As tProfilDokumentuUpravaSkartacniZnak
        
        Private skartacniZnakFieldSpecified As Boolean
        
        ''' <summary>
        ''' Same UShort range and Specified pairing as on tProfilDokumentu. A value outside 0
        ''' through 65535 cannot be stored.
        ''' </summary>
        Private skartacniLhutaField As UShort
        
        Private skartacniLhutaFieldSpecified As Boolean
        
        Private poznamkaField As String
        
        Private zmocneniField As tZmocneni
        
        Private souvisejiciSubjektyField() As tSouvisejiciSubjekt
        
        ''' <summary>
        ''' Has no Specified partner, so this value cannot be marked absent the way the optional
        ''' dates can.
        ''' </summary>
        Private zpusobVedeniField As tProfilSpisuZpusobVedeni
        
        ''' <summary>
        ''' Typed tDoplnujiciDataSpis rather than tDoplnujiciDataDokument, so the extension object
        ''' of a document profile cannot be assigned here directly.
        ''' </summary>
        Private doplnujiciDataField As tDoplnujiciDataSpis
        
        ''' <summary>
        ''' One container whose Items array lists the inserted documents. Each entry is either an id
        ''' reference or a full embedded tProfilDokumentu, and its element name follows its runtime
        ''' class.
        ''' </summary>
        Private dokumentyVlozeneField As tProfilSpisuDokumentyVlozene
        
        Private vlastniKdoField As String
        
        ''' <summary>
        ''' Status of this record, typed separately from tProfilDokumentuStavDokumentu.
        ''' </summary>
        Private stavSpisuField As tProfilSpisuStavSpisu
        
        Private datumCasVyrizeniField As Date
        
        Private datumCasVyrizeniFieldSpecified As Boolean
        
        Private datumCasUzavreniField As Date
        
        Private datumCasUzavreniFieldSpecified As Boolean
        
        Private datumCasPredaniDoSpisovnyField As Date
        
        Private datumCasPredaniDoSpisovnyFieldSpecified As Boolean
        
        Private datumCasPredaniDoArchivuNeboSkartaceField As Date
        
        Private datumCasPredaniDoArchivuNeboSkartaceFieldSpecified As Boolean
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                ' Returns the stored reference itself. Unlike tProfilDokumentu, this class has no
                ' constructor that pre-creates it, so a caller that never assigned Identifikator
                ' receives Nothing.
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property BarCode() As String
            Get
                Return Me.barCodeField
            End Get
            Set
                Me.barCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Nazev() As String
            Get
                Return Me.nazevField
            End Get
            Set
                Me.nazevField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Popis() As String
            Get
                Return Me.popisField
            End Get
            Set
                Me.popisField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property CisloJednaci() As String
            Get
                Return Me.cisloJednaciField
            End Get
            Set
                Me.cisloJednaciField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovaZnacka() As String
            Get
                Return Me.spisovaZnackaField
            End Get
            Set
                Me.spisovaZnackaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PodaciDenikPoradi() As Integer
            Get
                Return Me.podaciDenikPoradiField
            End Get
            Set
                Me.podaciDenikPoradiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property PodaciDenikPoradiSpecified() As Boolean
            Get
                Return Me.podaciDenikPoradiFieldSpecified
            End Get
            Set
                ' Follows the same rule as on tProfilDokumentu: the flag decides whether
                ' PodaciDenikPoradi counts as given, and setting the number alone never changes
                ' it.
                Me.podaciDenikPoradiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gYear")>  _
        Friend Property PodaciDenikRok() As String
            Get
                Return Me.podaciDenikRokField
            End Get
            Set
                Me.podaciDenikRokField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PodaciDenik() As String
            Get
                Return Me.podaciDenikField
            End Get
            Set
                Me.podaciDenikField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasVytvoreni() As Date
            Get
                Return Me.datumCasVytvoreniField
            End Get
            Set
                Me.datumCasVytvoreniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property TypDokumentu() As String
            Get
                Return Me.typDokumentuField
            End Get
            Set
                Me.typDokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovyPlan() As String
            Get
                Return Me.spisovyPlanField
            End Get
            Set
                Me.spisovyPlanField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovyZnak() As String
            Get
                Return Me.spisovyZnakField
            End Get
            Set
                Me.spisovyZnakField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SkartacniZnak() As tProfilDokumentuUpravaSkartacniZnak
            Get
                Return Me.skartacniZnakField
            End Get
            Set
                Me.skartacniZnakField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property SkartacniZnakSpecified() As Boolean
            Get
                Return Me.skartacniZnakFieldSpecified
            End Get
            Set
                Me.skartacniZnakFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SkartacniLhuta() As UShort
            Get
                Return Me.skartacniLhutaField
            End Get
            Set
                Me.skartacniLhutaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property SkartacniLhutaSpecified() As Boolean
            Get
                Return Me.skartacniLhutaFieldSpecified
            End Get
            Set
                Me.skartacniLhutaFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Zmocneni() As tZmocneni
            Get
                Return Me.zmocneniField
            End Get
            Set
                Me.zmocneniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("SouvisejiciSubjekt", [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0", IsNullable:=false)>  _
        Friend Property SouvisejiciSubjekty() As tSouvisejiciSubjekt()
            Get
                Return Me.souvisejiciSubjektyField
            End Get
            Set
                Me.souvisejiciSubjektyField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property ZpusobVedeni() As tProfilSpisuZpusobVedeni
            Get
                Return Me.zpusobVedeniField
            End Get
            Set
                Me.zpusobVedeniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciDataSpis
            Get
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DokumentyVlozene() As tProfilSpisuDokumentyVlozene
            Get
                ' Returns Nothing unless a container was assigned. Callers adding the first
                ' inserted document must create a tProfilSpisuDokumentyVlozene and set its Items
                ' before assigning it here.
                Return Me.dokumentyVlozeneField
            End Get
            Set
                ' Replacing the container swaps the whole inserted-document list at once. There is
                ' no merge with the previous Items.
                Me.dokumentyVlozeneField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property VlastniKdo() As String
            Get
                Return Me.vlastniKdoField
            End Get
            Set
                Me.vlastniKdoField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property StavSpisu() As tProfilSpisuStavSpisu
            Get
                ' Status of this record. Like StavDokumentu on the document profile, it cannot be
                ' marked absent.
                Return Me.stavSpisuField
            End Get
            Set
                Me.stavSpisuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasVyrizeni() As Date
            Get
                Return Me.datumCasVyrizeniField
            End Get
            Set
                Me.datumCasVyrizeniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasVyrizeniSpecified() As Boolean
            Get
                Return Me.datumCasVyrizeniFieldSpecified
            End Get
            Set
                ' Presence flag for DatumCasVyrizeni on this record, behaving exactly as its
                ' counterpart on tProfilDokumentu.
                Me.datumCasVyrizeniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasUzavreni() As Date
            Get
                Return Me.datumCasUzavreniField
            End Get
            Set
                Me.datumCasUzavreniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasUzavreniSpecified() As Boolean
            Get
                Return Me.datumCasUzavreniFieldSpecified
            End Get
            Set
                Me.datumCasUzavreniFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasPredaniDoSpisovny() As Date
            Get
                Return Me.datumCasPredaniDoSpisovnyField
            End Get
            Set
                Me.datumCasPredaniDoSpisovnyField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasPredaniDoSpisovnySpecified() As Boolean
            Get
                Return Me.datumCasPredaniDoSpisovnyFieldSpecified
            End Get
            Set
                Me.datumCasPredaniDoSpisovnyFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasPredaniDoArchivuNeboSkartace() As Date
            Get
                Return Me.datumCasPredaniDoArchivuNeboSkartaceField
            End Get
            Set
                Me.datumCasPredaniDoArchivuNeboSkartaceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property DatumCasPredaniDoArchivuNeboSkartaceSpecified() As Boolean
            Get
                Return Me.datumCasPredaniDoArchivuNeboSkartaceFieldSpecified
            End Get
            Set
                ' Last presence flag of the class. All four optional dates need their flags set by
                ' the caller together with their values.
                Me.datumCasPredaniDoArchivuNeboSkartaceFieldSpecified = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tProfilSpisuDokumentyVlozene
        
        ''' <summary>
        ''' This Object array acts as a schema choice. An entry of class
        ''' tProfilSpisuDokumentyVlozeneDokumentIdVlozeny maps to a DokumentIdVlozeny element, and
        ''' one of class tProfilSpisuDokumentyVlozeneDokumentUplnyVlozeny maps to
        ''' DokumentUplnyVlozeny. For example, an array holding an Id entry then an Uplny entry maps
        ''' to those two elements in that order.
        ''' </summary>
        Private itemsField() As Object
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("DokumentIdVlozeny", GetType(tProfilSpisuDokumentyVlozeneDokumentIdVlozeny)),  _
         System.Xml.Serialization.XmlElementAttribute("DokumentUplnyVlozeny", GetType(tProfilSpisuDokumentyVlozeneDokumentUplnyVlozeny))>  _
        Friend Property Items() As Object()
            Get
                ' Typed as Object, so readers should test each item with TypeOf before casting to
                ' one of the two entry classes.
                Return Me.itemsField
            End Get
            Set
                ' Assigning a new array replaces every entry at once. Element order in the array
                ' is the order that maps to the XML.
                Me.itemsField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tProfilSpisuDokumentyVlozeneDokumentIdVlozeny
        
        ''' <summary>
        ''' Reference form of an inserted document. It holds only a tIdDokument identifier plus its
        ''' position and inclusion state, in contrast with the full-profile form that follows.
        ''' </summary>
        Private idDokumentField As tIdDokument
        
        ''' <summary>
        ''' Integer position with no Specified flag, so it defaults to 0. Nothing here enforces
        ''' unique or consecutive positions across the Items array.
        ''' </summary>
        Private poradiVeSpisuField As Integer
        
        ''' <summary>
        ''' Typed separately from the inclusion state of the full form, so a value cannot be
        ''' assigned between the two entry classes without conversion.
        ''' </summary>
        Private stavZarazeniDoSpisuField As tProfilSpisuDokumentyVlozeneDokumentIdVlozenyStavZarazeniDoSpisu
        
        '''<remarks/>
        Friend Property IdDokument() As tIdDokument
            Get
                ' Returns Nothing unless an identifier was assigned. The entry then carries only
                ' its position and state.
                Return Me.idDokumentField
            End Get
            Set
                Me.idDokumentField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PoradiVeSpisu() As Integer
            Get
                Return Me.poradiVeSpisuField
            End Get
            Set
                Me.poradiVeSpisuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property StavZarazeniDoSpisu() As tProfilSpisuDokumentyVlozeneDokumentIdVlozenyStavZarazeniDoSpisu
            Get
                Return Me.stavZarazeniDoSpisuField
            End Get
            Set
                Me.stavZarazeniDoSpisuField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tProfilSpisuDokumentyVlozeneDokumentUplnyVlozeny
        
        ''' <summary>
        ''' Full form of an inserted document. It nests a whole tProfilDokumentu, so a tProfilSpisu
        ''' reaches document profiles through DokumentyVlozene, then Items, then ProfilDokumentu.
        ''' </summary>
        Private profilDokumentuField As tProfilDokumentu
        
        ''' <summary>
        ''' Same role and default of 0 as PoradiVeSpisu on the reference form.
        ''' </summary>
        Private poradiVeSpisuField As Integer
        
        Private stavZarazeniDoSpisuField As tProfilSpisuDokumentyVlozeneDokumentUplnyVlozenyStavZarazeniDoSpisu
        
        '''<remarks/>
        Friend Property ProfilDokumentu() As tProfilDokumentu
            Get
                ' Returns the nested profile itself. Edits made through it change the profile held
                ' inside this entry.
                Return Me.profilDokumentuField
            End Get
            Set
                Me.profilDokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PoradiVeSpisu() As Integer
            Get
                Return Me.poradiVeSpisuField
            End Get
            Set
                Me.poradiVeSpisuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property StavZarazeniDoSpisu() As tProfilSpisuDokumentyVlozeneDokumentUplnyVlozenyStavZarazeniDoSpisu
            Get
                Return Me.stavZarazeniDoSpisuField
            End Get
            Set
                Me.stavZarazeniDoSpisuField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tAutorizace
        
        ''' <summary>
        ''' Who-and-when record used by both message wrappers. Its property names start in lower
        ''' case, unlike the rest of the file, and no XmlElement attribute renames them.
        ''' </summary>
        Private provedlKdoField As String
        
        ''' <summary>
        ''' A Date with no Specified flag, so an authorization record always carries a time, the
        ''' default Date value if none was set.
        ''' </summary>
        Private provedlKdyField As Date
        
        '''<remarks/>
        Friend Property provedlKdo() As String
            Get
                Return Me.provedlKdoField
            End Get
            Set
                Me.provedlKdoField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property provedlKdy() As Date
            Get
                Return Me.provedlKdyField
            End Get
            Set
                Me.provedlKdyField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class tProfilDokumentuUprava
        
        ''' <summary>
        ''' Carries the same 26 backing fields as tProfilDokumentu, identifikatorField through
        ''' doplnujiciDataField, with identical types. It stops before Doruceni, Vypraveni,
        ''' OdkazyNaSoubory, SouvisejiciDokument, VlastniKdo, StavDokumentu and the four dated
        ''' events.
        ''' </summary>
        Private identifikatorField As tIdentifikator
        
        Private barCodeField As String
        
        Private nazevField As String
        
        Private popisField As String
        
        Private cisloJednaciField As String
        
        Private spisovaZnackaField As String
        
        ''' <summary>
        ''' Ordinal paired with podaciDenikPoradiFieldSpecified, exactly as on tProfilDokumentu.
        ''' </summary>
        Private podaciDenikPoradiField As Integer
        
        Private podaciDenikPoradiFieldSpecified As Boolean
        
        Private podaciDenikRokField As String
        
        Private podaciDenikField As String
        
        Private datumCasVytvoreniField As Date
        
        Private typDokumentuField As String
        
        Private spisovyPlanField As String
        
        Private spisovyZnakField As String
        
        Private skartacniZnakField As tProfilDokumentuUpravaSkartacniZnak
        
        Private skartacniZnakFieldSpecified As Boolean
        
        Private skartacniLhutaField As UShort
        
        Private skartacniLhutaFieldSpecified As Boolean
        
        Private poznamkaField As String
        
        Private zmocneniField As tZmocneni
        
        Private souvisejiciSubjektyField() As tSouvisejiciSubjekt
        
        Private cjOdesilatelField As String
        
        Private pocetListuField As Integer
        
        Private pocetPrilohField As Integer
        
        Private druhPrilohField As String
        
        ''' <summary>
        ''' Same extension type as tProfilDokumentu uses, so a tDoplnujiciDataDokument can be moved
        ''' between the two by reference.
        ''' </summary>
        Private doplnujiciDataField As tDoplnujiciDataDokument
        
        '''<remarks/>
        Friend Property Identifikator() As tIdentifikator
            Get
                ' Unlike tProfilDokumentu, this class has no constructor that pre-creates
                ' Identifikator, so this returns Nothing until one is assigned.
                Return Me.identifikatorField
            End Get
            Set
                Me.identifikatorField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property BarCode() As String
            Get
                Return Me.barCodeField
            End Get
            Set
                Me.barCodeField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Nazev() As String
            Get
                Return Me.nazevField
            End Get
            Set
                Me.nazevField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Popis() As String
            Get
                Return Me.popisField
            End Get
            Set
                Me.popisField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property CisloJednaci() As String
            Get
                Return Me.cisloJednaciField
            End Get
            Set
                Me.cisloJednaciField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovaZnacka() As String
            Get
                Return Me.spisovaZnackaField
            End Get
            Set
                Me.spisovaZnackaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PodaciDenikPoradi() As Integer
            Get
                Return Me.podaciDenikPoradiField
            End Get
            Set
                Me.podaciDenikPoradiField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property PodaciDenikPoradiSpecified() As Boolean
            Get
                Return Me.podaciDenikPoradiFieldSpecified
            End Get
            Set
                ' Same presence rule as everywhere else in the file: assigning PodaciDenikPoradi
                ' does not set this flag.
                Me.podaciDenikPoradiFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="gYear")>  _
        Friend Property PodaciDenikRok() As String
            Get
                Return Me.podaciDenikRokField
            End Get
            Set
                Me.podaciDenikRokField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PodaciDenik() As String
            Get
                Return Me.podaciDenikField
            End Get
            Set
                Me.podaciDenikField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DatumCasVytvoreni() As Date
            Get
                Return Me.datumCasVytvoreniField
            End Get
            Set
                Me.datumCasVytvoreniField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property TypDokumentu() As String
            Get
                Return Me.typDokumentuField
            End Get
            Set
                Me.typDokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovyPlan() As String
            Get
                Return Me.spisovyPlanField
            End Get
            Set
                Me.spisovyPlanField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SpisovyZnak() As String
            Get
                Return Me.spisovyZnakField
            End Get
            Set
                Me.spisovyZnakField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SkartacniZnak() As tProfilDokumentuUpravaSkartacniZnak
            Get
                Return Me.skartacniZnakField
            End Get
            Set
                Me.skartacniZnakField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property SkartacniZnakSpecified() As Boolean
            Get
                Return Me.skartacniZnakFieldSpecified
            End Get
            Set
                Me.skartacniZnakFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property SkartacniLhuta() As UShort
            Get
                Return Me.skartacniLhutaField
            End Get
            Set
                Me.skartacniLhutaField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Friend Property SkartacniLhutaSpecified() As Boolean
            Get
                Return Me.skartacniLhutaFieldSpecified
            End Get
            Set
                ' Presence flag for SkartacniLhuta. False means the period is treated as not
                ' given, even when the UShort holds a number.
                Me.skartacniLhutaFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Zmocneni() As tZmocneni
            Get
                Return Me.zmocneniField
            End Get
            Set
                Me.zmocneniField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlArrayItemAttribute("SouvisejiciSubjekt", [Namespace]:="http://mvcr.cz/ess/v_1.0.0.0", IsNullable:=false)>  _
        Friend Property SouvisejiciSubjekty() As tSouvisejiciSubjekt()
            Get
                Return Me.souvisejiciSubjektyField
            End Get
            Set
                Me.souvisejiciSubjektyField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property CjOdesilatel() As String
            Get
                Return Me.cjOdesilatelField
            End Get
            Set
                Me.cjOdesilatelField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PocetListu() As Integer
            Get
                Return Me.pocetListuField
            End Get
            Set
                Me.pocetListuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property PocetPriloh() As Integer
            Get
                Return Me.pocetPrilohField
            End Get
            Set
                Me.pocetPrilohField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DruhPriloh() As String
            Get
                Return Me.druhPrilohField
            End Get
            Set
                Me.druhPrilohField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property DoplnujiciData() As tDoplnujiciDataDokument
            Get
                ' Returns Nothing unless assigned. Callers must create a tDoplnujiciDataDokument
                ' before setting Any on it.
                Return Me.doplnujiciDataField
            End Get
            Set
                Me.doplnujiciDataField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class DokumentPostoupeni
        
        ''' <summary>
        ''' Message wrapper pairing a full tProfilDokumentu with the tAutorizace that records who
        ''' performed it and when. Nothing here creates either nested object, so both are Nothing
        ''' until a caller assigns them.
        ''' </summary>
        Private profilDokumentuField As tProfilDokumentu
        
        Private autorizaceField As tAutorizace
        
        ''' <summary>
        ''' Declared as an XML attribute of the wrapper element rather than a child element. As an
        ''' Integer with no Specified flag, it cannot be marked absent and defaults to 0.
        ''' </summary>
        Private udalostIdField As Integer
        
        '''<remarks/>
        Friend Property ProfilDokumentu() As tProfilDokumentu
            Get
                Return Me.profilDokumentuField
            End Get
            Set
                ' Stores the reference without copying it, so later edits to the assigned profile
                ' are visible through this wrapper.
                Me.profilDokumentuField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property UdalostId() As Integer
            Get
                ' Returns the stored event number unchanged. No uniqueness or range check happens
                ' here.
                Return Me.udalostIdField
            End Get
            Set
                Me.udalostIdField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Partial Class DokumentUprava
        
        ''' <summary>
        ''' Same envelope shape as DokumentPostoupeni, but it carries the shorter
        ''' tProfilDokumentuUprava instead of a full tProfilDokumentu.
        ''' </summary>
        Private profilDokumentuUpravaField As tProfilDokumentuUprava
        
        Private autorizaceField As tAutorizace
        
        ''' <summary>
        ''' Same attribute mapping and default of 0 as UdalostId on DokumentPostoupeni.
        ''' </summary>
        Private udalostIdField As Integer
        
        '''<remarks/>
        Friend Property ProfilDokumentuUprava() As tProfilDokumentuUprava
            Get
                Return Me.profilDokumentuUpravaField
            End Get
            Set
                ' Stores the reference as given. Assigning Nothing leaves the envelope with only
                ' Autorizace and UdalostId.
                Me.profilDokumentuUpravaField = value
            End Set
        End Property
        
        '''<remarks/>
        Friend Property Autorizace() As tAutorizace
            Get
                Return Me.autorizaceField
            End Get
            Set
                Me.autorizaceField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Friend Property UdalostId() As Integer
            Get
                ' Returns the event number that was last assigned, or 0 if none was.
                Return Me.udalostIdField
            End Get
            Set
                Me.udalostIdField = value
            End Set
        End Property
    End Class
    
End Namespace
