' Declares plain property-bag classes that map to elements of one shared XML namespace; no class
' holds logic beyond storing each value in a private backing field. Thirteen top-level classes
' each pair an Autorizace value and an UdalostId, which is written as an XML attribute, with one
' payload property whose type is either a nested class declared here or a t-prefixed type. Each
' nested class declared here is named by joining its parent class name with the element it fills,
' so the object graph mirrors the element nesting. Callers build a graph top-down by setting
' properties, and nothing enforces an order or checks values. The warning suppressions opened here
' are lifted again after the namespace closes.
#Disable Warning BC42303
#Disable Warning BC42302
#Disable Warning BC42304
#Disable Warning BC42301
Imports System.ServiceModel
Imports System.ServiceModel.Description
Imports System.Xml.Serialization
Imports Syvafen.Fenix.SpolecneKlient
Namespace WseObec
''' <summary>
''' Message for the DokumentUzavreni event: one document picked by IdDokument, the Autorizace value,
''' and a closing timestamp nested in its own DokumentUzavreniDoplnujiciData class rather than the
''' shared tDoplnujiciData. AnonymousType:=True means the XML type has no schema name of its own and
''' exists only as the content of its element. The same five attributes decorate every class in this
''' namespace.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentUzavreni
    Inherits Object

    ''' <summary>
    ''' Backing fields, not properties, are what runtime serialization under SerializableAttribute
    ''' stores, so renaming a field changes that stored shape even when the property name stays the
    ''' same.
    ''' </summary>
    Private idDokumentField As tIdDokument

    ''' <summary>
    ''' Reference left as Nothing until a caller assigns it; nothing here requires Autorizace before
    ''' the message is used.
    ''' </summary>
    Private autorizaceField As tAutorizace

    ''' <summary>
    ''' Holds the nested class below, not tDoplnujiciData, so code that fills tDoplnujiciData for
    ''' other messages cannot be reused for this one.
    ''' </summary>
    Private doplnujiciDataField As DokumentUzavreniDoplnujiciData

    ''' <summary>
    ''' Integer defaults to 0 and there is no companion flag marking it as set, so a message whose
    ''' UdalostId was never assigned cannot be told apart from one that carries event 0.
    ''' </summary>
    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            ' Element name follows the property name because no XmlElementAttribute overrides it;
            ' renaming IdDokument would rename the element.
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property DoplnujiciData() As DokumentUzavreniDoplnujiciData
        Get
            Return Me.doplnujiciDataField
        End Get
        Set(ByVal value As DokumentUzavreniDoplnujiciData)
            Me.doplnujiciDataField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            ' Any Integer is accepted, including zero and negatives; no range check exists at this
            ' level.
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Extra data for DokumentUzavreni: only the date and time of closing, filled through the
''' DoplnujiciData property of the parent message.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentUzavreniDoplnujiciData
    Inherits Object

    ''' <summary>
    ''' Date is a value type, so an unassigned timestamp is Date.MinValue (midnight of 1 January of
    ''' year 1), not Nothing; callers must set it explicitly or that default goes out.
    ''' </summary>
    Private datumCasUzavreniField As Date

    '''<remarks/>
    Friend Property DatumCasUzavreni() As Date
        Get
            ' Returns the stored Date as is; Kind and time-zone handling are left to whoever
            ' assigned it.
            Return Me.datumCasUzavreniField
        End Get
        Set(ByVal value As Date)
            Me.datumCasUzavreniField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for inserting documents into a spis: the target SpisId, the DokumentyVlozene payload
''' that holds one of two document shapes, the Autorizace value, and the UdalostId attribute.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVlozeniDoSpisu
    Inherits Object

    ''' <summary>
    ''' Typed as tIdSpisu, not tIdDokument; this identifies the container receiving the documents.
    ''' </summary>
    Private spisIdField As tIdSpisu

    ''' <summary>
    ''' Despite the plural name, the payload class below holds a single Item, so one message carries
    ''' one inserted document.
    ''' </summary>
    Private dokumentyVlozeneField As DokumentVlozeniDoSpisuDokumentyVlozene

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property SpisId() As tIdSpisu
        Get
            ' Plain getter; Nothing is returned when SpisId was never set.
            Return Me.spisIdField
        End Get
        Set(ByVal value As tIdSpisu)
            Me.spisIdField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property DokumentyVlozene() As DokumentVlozeniDoSpisuDokumentyVlozene
        Get
            Return Me.dokumentyVlozeneField
        End Get
        Set(ByVal value As DokumentVlozeniDoSpisuDokumentyVlozene)
            Me.dokumentyVlozeneField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Choice wrapper: the single Item property takes one of two classes, and the element name written
''' for it depends on which class the object is.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVlozeniDoSpisuDokumentyVlozene
    Inherits Object

    ''' <summary>
    ''' Typed as Object so either of the two alternative classes fits; the XmlElementAttribute pair
    ''' on Item is what ties each class to an element name.
    ''' </summary>
    Private itemField As Object

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlElementAttribute("DokumentIdVlozeny", GetType(DokumentVlozeniDoSpisuDokumentyVlozeneDokumentIdVlozeny)), _
     Global.System.Xml.Serialization.XmlElementAttribute("DokumentUplnyVlozeny", GetType(DokumentVlozeniDoSpisuDokumentyVlozeneDokumentUplnyVlozeny))> _
    Friend Property Item() As Object
        Get
            ' Callers reading Item must test its runtime type against the two classes before
            ' casting, since the property itself only promises Object.
            Return Me.itemField
        End Get
        Set(ByVal value As Object)
            ' No type check is done on assignment; any object, including Nothing, is stored.
            Me.itemField = value
        End Set
    End Property
End Class

''' <summary>
''' Alternative one for the insert payload: refers to an existing document by IdDokument only, plus
''' its position in the spis and an inclusion state.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVlozeniDoSpisuDokumentyVlozeneDokumentIdVlozeny
    Inherits Object

    ''' <summary>
    ''' Identifies the document by id alone; contrast with the profile-carrying alternative further
    ''' down.
    ''' </summary>
    Private idDokumentField As tIdDokument

    ''' <summary>
    ''' Order of the document within the spis; as an Integer it defaults to 0 and has no set flag,
    ''' so an unassigned order is sent as 0.
    ''' </summary>
    Private poradiVeSpisuField As Integer

    ''' <summary>
    ''' Type is specific to this id form; the full-profile form uses a separately named state type,
    ''' so values cannot be moved between the two without conversion.
    ''' </summary>
    Private stavZarazeniDoSpisuField As DokumentVlozeniDoSpisuDokumentyVlozeneDokumentIdVlozenyStavZarazeniDoSpisu

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property PoradiVeSpisu() As Integer
        Get
            Return Me.poradiVeSpisuField
        End Get
        Set(ByVal value As Integer)
            Me.poradiVeSpisuField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property StavZarazeniDoSpisu() As DokumentVlozeniDoSpisuDokumentyVlozeneDokumentIdVlozenyStavZarazeniDoSpisu
        Get
            Return Me.stavZarazeniDoSpisuField
        End Get
        Set(ByVal value As DokumentVlozeniDoSpisuDokumentyVlozeneDokumentIdVlozenyStavZarazeniDoSpisu)
            Me.stavZarazeniDoSpisuField = value
        End Set
    End Property
End Class

''' <summary>
''' Alternative two for the insert payload: carries a whole tProfilDokumentu instead of an id, with
''' the same PoradiVeSpisu and state pair as the id form.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVlozeniDoSpisuDokumentyVlozeneDokumentUplnyVlozeny
    Inherits Object

    ''' <summary>
    ''' Replaces IdDokument from the id form; a caller chooses this class when the document is
    ''' described in full rather than referenced.
    ''' </summary>
    Private profilDokumentuField As tProfilDokumentu

    ''' <summary>
    ''' Same default of 0 as in the id form when never assigned.
    ''' </summary>
    Private poradiVeSpisuField As Integer

    ''' <summary>
    ''' Distinct state type from the one in the id form even though the property name is identical.
    ''' </summary>
    Private stavZarazeniDoSpisuField As DokumentVlozeniDoSpisuDokumentyVlozeneDokumentUplnyVlozenyStavZarazeniDoSpisu

    '''<remarks/>
    Friend Property ProfilDokumentu() As tProfilDokumentu
        Get
            Return Me.profilDokumentuField
        End Get
        Set(ByVal value As tProfilDokumentu)
            Me.profilDokumentuField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property PoradiVeSpisu() As Integer
        Get
            Return Me.poradiVeSpisuField
        End Get
        Set(ByVal value As Integer)
            Me.poradiVeSpisuField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property StavZarazeniDoSpisu() As DokumentVlozeniDoSpisuDokumentyVlozeneDokumentUplnyVlozenyStavZarazeniDoSpisu
        Get
            Return Me.stavZarazeniDoSpisuField
        End Get
        Set(ByVal value As DokumentVlozeniDoSpisuDokumentyVlozeneDokumentUplnyVlozenyStavZarazeniDoSpisu)
            Me.stavZarazeniDoSpisuField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the DokumentVraceni event: one document, the Autorizace value and UdalostId, with no
''' extra data.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVraceni
    Inherits Object

    ''' <summary>
    ''' Named DokumentId rather than IdDokument as in the sibling messages, so its element is named
    ''' DokumentId; code mapping fields by name across messages must allow for this.
    ''' </summary>
    Private dokumentIdField As tIdDokument

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property DokumentId() As tIdDokument
        Get
            ' Returns Nothing if the document id was never assigned; no default id is created.
            Return Me.dokumentIdField
        End Get
        Set(ByVal value As tIdDokument)
            Me.dokumentIdField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for removing a document from a spis: mirrors the insert message's property names, but
''' its payload only allows the id form, with no choice and no order or state.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVyjmutiZeSpisu
    Inherits Object

    ''' <summary>
    ''' The spis the document is taken out of, as a tIdSpisu.
    ''' </summary>
    Private spisIdField As tIdSpisu

    ''' <summary>
    ''' Same property name as in the insert message but a different class, so an insert payload
    ''' object cannot be reused here.
    ''' </summary>
    Private dokumentyVlozeneField As DokumentVyjmutiZeSpisuDokumentyVlozene

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property SpisId() As tIdSpisu
        Get
            Return Me.spisIdField
        End Get
        Set(ByVal value As tIdSpisu)
            Me.spisIdField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property DokumentyVlozene() As DokumentVyjmutiZeSpisuDokumentyVlozene
        Get
            ' Plain getter; a message built without this payload returns Nothing here.
            Return Me.dokumentyVlozeneField
        End Get
        Set(ByVal value As DokumentVyjmutiZeSpisuDokumentyVlozene)
            Me.dokumentyVlozeneField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Payload wrapper for removal: holds exactly one DokumentIdVlozeny element, typed directly rather
''' than as Object.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVyjmutiZeSpisuDokumentyVlozene
    Inherits Object

    ''' <summary>
    ''' Direct typing means no choice between shapes; the element name is the property name
    ''' DokumentIdVlozeny.
    ''' </summary>
    Private dokumentIdVlozenyField As DokumentVyjmutiZeSpisuDokumentyVlozeneDokumentIdVlozeny

    '''<remarks/>
    Friend Property DokumentIdVlozeny() As DokumentVyjmutiZeSpisuDokumentyVlozeneDokumentIdVlozeny
        Get
            Return Me.dokumentIdVlozenyField
        End Get
        Set(ByVal value As DokumentVyjmutiZeSpisuDokumentyVlozeneDokumentIdVlozeny)
            Me.dokumentIdVlozenyField = value
        End Set
    End Property
End Class

''' <summary>
''' Removal counterpart of the id form: only the document id, without the PoradiVeSpisu and state
''' fields the insert version has.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVyjmutiZeSpisuDokumentyVlozeneDokumentIdVlozeny
    Inherits Object

    ''' <summary>
    ''' The sole member of this class; an unset value leaves the element content as Nothing.
    ''' </summary>
    Private idDokumentField As tIdDokument

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the DokumentVyrizeni event: same layout as DokumentUzavreni, but its extra data
''' class adds a free-text way of settling besides the timestamp.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVyrizeni
    Inherits Object

    ''' <summary>
    ''' Document being settled, identified by IdDokument.
    ''' </summary>
    Private idDokumentField As tIdDokument

    Private autorizaceField As tAutorizace

    ''' <summary>
    ''' Typed as the local DokumentVyrizeniDoplnujiciData, again not the shared tDoplnujiciData.
    ''' </summary>
    Private doplnujiciDataField As DokumentVyrizeniDoplnujiciData

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property DoplnujiciData() As DokumentVyrizeniDoplnujiciData
        Get
            Return Me.doplnujiciDataField
        End Get
        Set(ByVal value As DokumentVyrizeniDoplnujiciData)
            Me.doplnujiciDataField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Extra data for DokumentVyrizeni: a ZpusobVyrizeni string and the date and time of settling.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentVyrizeniDoplnujiciData
    Inherits Object

    ''' <summary>
    ''' String reference defaulting to Nothing; no length, content or allowed-value check is made
    ''' here.
    ''' </summary>
    Private zpusobVyrizeniField As String

    ''' <summary>
    ''' Value-type Date, so an unassigned value is Date.MinValue rather than an absent element.
    ''' </summary>
    Private datumCasVyrizeniField As Date

    '''<remarks/>
    Friend Property ZpusobVyrizeni() As String
        Get
            Return Me.zpusobVyrizeniField
        End Get
        Set(ByVal value As String)
            ' Stores the string as given, including Nothing or an empty string.
            Me.zpusobVyrizeniField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property DatumCasVyrizeni() As Date
        Get
            Return Me.datumCasVyrizeniField
        End Get
        Set(ByVal value As Date)
            Me.datumCasVyrizeniField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the DokumentZmenaZpracovatele event: the handover payload naming the document, the
''' receiving party in Prebirajici, the Autorizace value and UdalostId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentZmenaZpracovatele
    Inherits Object

    ''' <summary>
    ''' Handover data kept in the nested class below, which pairs the document id with shared
    ''' tDoplnujiciData.
    ''' </summary>
    Private dokumentPredaniField As DokumentZmenaZpracovateleDokumentPredani

    ''' <summary>
    ''' Receiving party as a tPrebirajici; it sits beside the handover payload rather than inside
    ''' it.
    ''' </summary>
    Private prebirajiciField As tPrebirajici

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property DokumentPredani() As DokumentZmenaZpracovateleDokumentPredani
        Get
            ' Returns the nested handover object, or Nothing when none was assigned.
            Return Me.dokumentPredaniField
        End Get
        Set(ByVal value As DokumentZmenaZpracovateleDokumentPredani)
            Me.dokumentPredaniField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Prebirajici() As tPrebirajici
        Get
            Return Me.prebirajiciField
        End Get
        Set(ByVal value As tPrebirajici)
            Me.prebirajiciField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Handover payload for DokumentZmenaZpracovatele: the document id and tDoplnujiciData, the shared
''' extra-data type also used by the delivery and file messages below.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentZmenaZpracovateleDokumentPredani
    Inherits Object

    Private idDokumentField As tIdDokument

    ''' <summary>
    ''' Unlike the closing and settling messages, this uses the shared tDoplnujiciData, so one
    ''' filling routine can serve every class that holds it.
    ''' </summary>
    Private doplnujiciDataField As tDoplnujiciData

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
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

''' <summary>
''' Message for the DokumentZruseni event: the document to cancel, Autorizace and UdalostId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DokumentZruseni
    Inherits Object

    ''' <summary>
    ''' Field and property carry a trailing 1 while the element keeps the name DokumentZruseni
    ''' through the XmlElementAttribute on the property.
    ''' </summary>
    Private dokumentZruseni1Field As tIdDokument

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlElementAttribute("DokumentZruseni")> _
    Friend Property DokumentZruseni1() As tIdDokument
        Get
            ' Returns the tIdDokument of the document to cancel, or Nothing if unset.
            Return Me.dokumentZruseni1Field
        End Get
        Set(ByVal value As tIdDokument)
            Me.dokumentZruseni1Field = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the DoruceniUprava event: a nested delivery payload plus Autorizace and UdalostId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DoruceniUprava
    Inherits Object

    ''' <summary>
    ''' Holds the delivery payload below, which adds a third level of nesting for sender and
    ''' consignment data.
    ''' </summary>
    Private dokumentDoruceniField As DoruceniUpravaDokumentDoruceni

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property DokumentDoruceni() As DoruceniUpravaDokumentDoruceni
        Get
            Return Me.dokumentDoruceniField
        End Get
        Set(ByVal value As DoruceniUpravaDokumentDoruceni)
            Me.dokumentDoruceniField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Delivery payload: document id, shared tDoplnujiciData, and a nested Doruceni block with the
''' delivery details.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DoruceniUpravaDokumentDoruceni
    Inherits Object

    Private idDokumentField As tIdDokument

    Private doplnujiciDataField As tDoplnujiciData

    ''' <summary>
    ''' Nested block type is the parent name followed by Doruceni, matching the element it fills.
    ''' </summary>
    Private doruceniField As DoruceniUpravaDokumentDoruceniDoruceni

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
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

    '''<remarks/>
    Friend Property Doruceni() As DoruceniUpravaDokumentDoruceniDoruceni
        Get
            ' Plain getter; the nested block is not created on demand, so reading an unset value
            ' yields Nothing.
            Return Me.doruceniField
        End Get
        Set(ByVal value As DoruceniUpravaDokumentDoruceniDoruceni)
            Me.doruceniField = value
        End Set
    End Property
End Class

''' <summary>
''' Delivery details: the sender as a tAdresat in Odesilatel and the consignment as a tZasilkaInfo.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class DoruceniUpravaDokumentDoruceniDoruceni
    Inherits Object

    ''' <summary>
    ''' Sender reuses the tAdresat type under the element name Odesilatel.
    ''' </summary>
    Private odesilatelField As tAdresat

    ''' <summary>
    ''' Uses the shared tZasilkaInfo, whereas the attach-to-dispatch message below declares its own
    ''' ZasilkaInfo class holding only a file link.
    ''' </summary>
    Private zasilkaInfoField As tZasilkaInfo

    '''<remarks/>
    Friend Property Odesilatel() As tAdresat
        Get
            Return Me.odesilatelField
        End Get
        Set(ByVal value As tAdresat)
            Me.odesilatelField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property ZasilkaInfo() As tZasilkaInfo
        Get
            Return Me.zasilkaInfoField
        End Get
        Set(ByVal value As tZasilkaInfo)
            Me.zasilkaInfoField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the SouborNovaVerze event: the new file version payload, Autorizace and UdalostId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborNovaVerze
    Inherits Object

    ''' <summary>
    ''' Payload class below pairs extra data with the file itself.
    ''' </summary>
    Private novaVerzeSouboruField As SouborNovaVerzeNovaVerzeSouboru

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property NovaVerzeSouboru() As SouborNovaVerzeNovaVerzeSouboru
        Get
            Return Me.novaVerzeSouboruField
        End Get
        Set(ByVal value As SouborNovaVerzeNovaVerzeSouboru)
            Me.novaVerzeSouboruField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' New-version payload: shared tDoplnujiciData and the file as a tFile; note that it names no
''' document id, unlike the attach and remove payloads.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborNovaVerzeNovaVerzeSouboru
    Inherits Object

    Private doplnujiciDataField As tDoplnujiciData

    ''' <summary>
    ''' Typed tFile here, while the attach payloads use tFileLink and the remove-from-document
    ''' payload uses tFileId, so the three are not interchangeable.
    ''' </summary>
    Private souborField As tFile

    '''<remarks/>
    Friend Property DoplnujiciData() As tDoplnujiciData
        Get
            Return Me.doplnujiciDataField
        End Get
        Set(ByVal value As tDoplnujiciData)
            Me.doplnujiciDataField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Soubor() As tFile
        Get
            Return Me.souborField
        End Get
        Set(ByVal value As tFile)
            Me.souborField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the SouborVlozitKDokumentu event: attaches one file to a document through the nested
''' payload, with Autorizace and UdalostId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVlozitKDokumentu
    Inherits Object

    ''' <summary>
    ''' Payload below names the document and the file to attach.
    ''' </summary>
    Private dokumentZaevidovaniSouboruField As SouborVlozitKDokumentuDokumentZaevidovaniSouboru

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property DokumentZaevidovaniSouboru() As SouborVlozitKDokumentuDokumentZaevidovaniSouboru
        Get
            Return Me.dokumentZaevidovaniSouboruField
        End Get
        Set(ByVal value As SouborVlozitKDokumentuDokumentZaevidovaniSouboru)
            Me.dokumentZaevidovaniSouboruField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Attach-to-document payload: document id, shared tDoplnujiciData and the file as a tFileLink.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVlozitKDokumentuDokumentZaevidovaniSouboru
    Inherits Object

    Private idDokumentField As tIdDokument

    Private doplnujiciDataField As tDoplnujiciData

    ''' <summary>
    ''' A tFileLink, not the tFile used for a new version.
    ''' </summary>
    Private souborField As tFileLink

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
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

    '''<remarks/>
    Friend Property Soubor() As tFileLink
        Get
            ' Returns the stored link or Nothing; nothing checks that the link and IdDokument
            ' belong together.
            Return Me.souborField
        End Get
        Set(ByVal value As tFileLink)
            Me.souborField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the SouborVlozitKVypraveni event: attaches a file to a dispatch of a document
''' through a payload nested four levels deep.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVlozitKVypraveni
    Inherits Object

    ''' <summary>
    ''' Entry point of the nested chain: this payload, then Vypraveni, then ZasilkaInfo, then the
    ''' tFileLink.
    ''' </summary>
    Private dokumentZaevidovaniSouboruVypraveniField As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveni

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property DokumentZaevidovaniSouboruVypraveni() As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveni
        Get
            Return Me.dokumentZaevidovaniSouboruVypraveniField
        End Get
        Set(ByVal value As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveni)
            Me.dokumentZaevidovaniSouboruVypraveniField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Attach-to-dispatch payload: document id, shared tDoplnujiciData and the Vypraveni block naming
''' the dispatch.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveni
    Inherits Object

    Private idDokumentField As tIdDokument

    Private doplnujiciDataField As tDoplnujiciData

    ''' <summary>
    ''' Nested block type is the parent name followed by Vypraveni, matching its element.
    ''' </summary>
    Private vypraveniField As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveni

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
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

    '''<remarks/>
    Friend Property Vypraveni() As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveni
        Get
            ' Plain getter; Nothing unless a Vypraveni block was assigned.
            Return Me.vypraveniField
        End Get
        Set(ByVal value As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveni)
            Me.vypraveniField = value
        End Set
    End Property
End Class

''' <summary>
''' Dispatch block: a tIdentifikator picking the dispatch and a local ZasilkaInfo class that carries
''' the file link.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveni
    Inherits Object

    ''' <summary>
    ''' Identifies the dispatch itself, separate from the document id one level up.
    ''' </summary>
    Private identifikatorField As tIdentifikator

    ''' <summary>
    ''' Local class rather than the shared tZasilkaInfo used for delivery, so a delivery consignment
    ''' object does not fit here.
    ''' </summary>
    Private zasilkaInfoField As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveniZasilkaInfo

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
    Friend Property ZasilkaInfo() As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveniZasilkaInfo
        Get
            Return Me.zasilkaInfoField
        End Get
        Set(ByVal value As SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveniZasilkaInfo)
            Me.zasilkaInfoField = value
        End Set
    End Property
End Class

''' <summary>
''' Consignment data for attach-to-dispatch: holds only the file link to attach.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVlozitKVypraveniDokumentZaevidovaniSouboruVypraveniVypraveniZasilkaInfo
    Inherits Object

    ''' <summary>
    ''' Final level of the chain; to attach a file, a caller must create and link each of the four
    ''' nested objects above this one.
    ''' </summary>
    Private souborField As tFileLink

    '''<remarks/>
    Friend Property Soubor() As tFileLink
        Get
            Return Me.souborField
        End Get
        Set(ByVal value As tFileLink)
            Me.souborField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the SouborVyjmoutZDokumentu event: removes a file from a document through the nested
''' payload, with Autorizace and UdalostId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVyjmoutZDokumentu
    Inherits Object

    ''' <summary>
    ''' Payload below names the document and the file to remove.
    ''' </summary>
    Private dokumentZruseniSouboruField As SouborVyjmoutZDokumentuDokumentZruseniSouboru

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property DokumentZruseniSouboru() As SouborVyjmoutZDokumentuDokumentZruseniSouboru
        Get
            Return Me.dokumentZruseniSouboruField
        End Get
        Set(ByVal value As SouborVyjmoutZDokumentuDokumentZruseniSouboru)
            Me.dokumentZruseniSouboruField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

''' <summary>
''' Remove-from-document payload: document id, shared tDoplnujiciData and the file as a tFileId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVyjmoutZDokumentuDokumentZruseniSouboru
    Inherits Object

    Private idDokumentField As tIdDokument

    Private doplnujiciDataField As tDoplnujiciData

    ''' <summary>
    ''' A tFileId, pointing at an existing file, not the tFileLink used when attaching.
    ''' </summary>
    Private souborField As tFileId

    '''<remarks/>
    Friend Property IdDokument() As tIdDokument
        Get
            Return Me.idDokumentField
        End Get
        Set(ByVal value As tIdDokument)
            Me.idDokumentField = value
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

    '''<remarks/>
    Friend Property Soubor() As tFileId
        Get
            ' Returns the stored file id, or Nothing if none was assigned.
            Return Me.souborField
        End Get
        Set(ByVal value As tFileId)
            Me.souborField = value
        End Set
    End Property
End Class

''' <summary>
''' Message for the SouborVyjmoutZVypraveni event: removes a file from a dispatch through its
''' payload, with Autorizace and UdalostId.
''' </summary>
<Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.0.30319.1015"), _
 Global.System.SerializableAttribute(), _
 Global.System.Diagnostics.DebuggerStepThroughAttribute(), _
 Global.System.ComponentModel.DesignerCategoryAttribute("code"), _
 Global.System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=True, [Namespace]:="http://nsess.public.cz/erms/v_01_01")> _
Friend Class SouborVyjmoutZVypraveni
    Inherits Object

    ''' <summary>
    ''' Payload typed as SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveni, following the same
    ''' parent-plus-element naming as the other nested classes.
    ''' </summary>
    Private dokumentZruseniSouboruVypraveniField As SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveni

    Private autorizaceField As tAutorizace

    Private udalostIdField As Integer

    '''<remarks/>
    Friend Property DokumentZruseniSouboruVypraveni() As SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveni
        Get
            Return Me.dokumentZruseniSouboruVypraveniField
        End Get
        Set(ByVal value As SouborVyjmoutZVypraveniDokumentZruseniSouboruVypraveni)
            Me.dokumentZruseniSouboruVypraveniField = value
        End Set
    End Property

    '''<remarks/>
    Friend Property Autorizace() As tAutorizace
        Get
            Return Me.autorizaceField
        End Get
        Set(ByVal value As tAutorizace)
            Me.autorizaceField = value
        End Set
    End Property

    '''<remarks/>
    <Global.System.Xml.Serialization.XmlAttributeAttribute()> _
    Friend Property UdalostId() As Integer
        Get
            ' Same UdalostId rules as every other message: an XML attribute, default 0, no set
            ' flag.
            Return Me.udalostIdField
        End Get
        Set(ByVal value As Integer)
            Me.udalostIdField = value
        End Set
    End Property
End Class

End Namespace
#Enable Warning BC42302
#Enable Warning BC42303
#Enable Warning BC42304
#Enable Warning BC42301
