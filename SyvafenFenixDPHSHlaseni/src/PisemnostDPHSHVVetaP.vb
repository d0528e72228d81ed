' Holds a flat set of XML attributes in which each public property passes straight through to one
' private field, with no checks, formatting or cross-field rules. Most values are strings, and the
' serializer writes each one only when it is not Nothing, so unset strings drop out of the output.
' Only c_pop and c_pracufo have Specified companions. c_ufo is numeric but has none, so it is
' written on every serialization. The empty constructor leaves all strings Nothing and all numbers
' zero, so a caller builds the record by setting just the attributes it needs.
Option Strict Off
Option Explicit On

''' <summary>
''' Osobni udaje podavatele
'''</summary>
<Serializable(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Xml.Serialization.XmlType(AnonymousType:=True), _
 Microsoft.VisualBasic.ComClass(PisemnostDPHSHVVetaP.ClassId, PisemnostDPHSHVVetaP.InterfaceId, PisemnostDPHSHVVetaP.EventsId), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> Public Class PisemnostDPHSHVVetaP

    ''' <summary>
    ''' These COM identifiers are passed to ComClass on the class declaration. They must differ from
    ''' those of every other COM-visible class, including PisemnostDPHSHVVetaD, or the two cannot be
    ''' registered side by side.
    ''' </summary>
    Public Const ClassId As String = "EB97A0B0-97D0-4bca-A2D7-88BCDE22CA99"
    Public Const InterfaceId As String = "9DB15BC1-BE48-44a0-8C76-B50812880464"
    Public Const EventsId As String = "743C29C8-3A21-4665-BDA7-2C620B3DE6E7"

    ''' <summary>
    ''' Each property is written as an attribute named exactly like the property, because
    ''' XmlAttributeAttribute is given no explicit name. Renaming a property therefore renames the
    ''' attribute in the XML.
    ''' </summary>
    Private dodobchjmField As String

    ''' <summary>
    ''' Even a value of 0 here appears in the output only when c_popSpecified is True. A record that
    ''' never sets the flag omits the attribute.
    ''' </summary>
    Private c_popField As Integer

    Private c_popFieldSpecified As Boolean

    Private naz_obceField As String

    Private zast_typField As String

    Private titulField As String

    ''' <summary>
    ''' Short has no Specified flag, so this attribute is written even when never assigned, and a
    ''' new instance serializes it as 0. With Option Strict Off, assigning an Integer or Double
    ''' outside -32768 to 32767 compiles, but fails at run time with an overflow.
    ''' </summary>
    Private c_ufoField As Short

    Private jmenoField As String

    Private prijmeniField As String

    Private opr_prijmeniField As String

    Private typ_dsField As String

    Private zast_nazevField As String

    ''' <summary>
    ''' Kept as text, so leading zeros and any formatting pass through the round trip unchanged.
    ''' Nothing here checks length or content.
    ''' </summary>
    Private zast_icField As String

    ''' <summary>
    ''' This is a string, not a date type: the serializer writes exactly the text assigned, so the
    ''' caller alone decides its format.
    ''' </summary>
    Private zast_dat_narField As String

    Private statField As String

    ''' <summary>
    ''' The serializer writes a whole Double such as 123 as 123, with no decimal point, and reads it
    ''' back as 123.0. Fractions use a dot regardless of culture.
    ''' </summary>
    Private c_pracufoField As Double

    ''' <summary>
    ''' This flag must be set True alongside c_pracufo for the value to appear. After
    ''' deserialization, it shows whether the input contained the attribute.
    ''' </summary>
    Private c_pracufoFieldSpecified As Boolean

    Private zast_ev_cisloField As String

    Private dicField As String

    Private zast_kodField As String

    Private zast_prijmeniField As String

    Private uliceField As String

    Private c_orientField As String

    Private opr_jmenoField As String

    Private zkrobchjmField As String

    Private zast_jmenoField As String

    Private sest_prijmeniField As String

    Private pscField As String

    Private sest_jmenoField As String

    Private opr_postaveniField As String

    Private sest_telefField As String

    ''' <remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property dodobchjm() As String
        Get
            Return Me.dodobchjmField
        End Get
        Set
            Me.dodobchjmField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property c_pop() As Integer
        Get
            Return Me.c_popField
        End Get
        Set
            Me.c_popField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property c_popSpecified() As Boolean
        Get
            ' The serializer pairs this flag with c_pop by its name. If c_pop were renamed without
            ' renaming this property, the pairing would break and the renamed value would be
            ' written every time.
            Return Me.c_popFieldSpecified
        End Get
        Set
            Me.c_popFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property naz_obce() As String
        Get
            Return Me.naz_obceField
        End Get
        Set
            Me.naz_obceField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_typ() As String
        Get
            Return Me.zast_typField
        End Get
        Set
            Me.zast_typField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property titul() As String
        Get
            Return Me.titulField
        End Get
        Set
            Me.titulField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property c_ufo() As Short
        Get
            ' The value is returned exactly as stored; zero here can mean either never set or
            ' deliberately zero, and nothing in the type distinguishes the two.
            Return Me.c_ufoField
        End Get
        Set
            Me.c_ufoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property jmeno() As String
        Get
            Return Me.jmenoField
        End Get
        Set
            Me.jmenoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property prijmeni() As String
        Get
            Return Me.prijmeniField
        End Get
        Set
            Me.prijmeniField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property opr_prijmeni() As String
        Get
            Return Me.opr_prijmeniField
        End Get
        Set
            Me.opr_prijmeniField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property typ_ds() As String
        Get
            Return Me.typ_dsField
        End Get
        Set
            Me.typ_dsField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_nazev() As String
        Get
            Return Me.zast_nazevField
        End Get
        Set
            Me.zast_nazevField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_ic() As String
        Get
            Return Me.zast_icField
        End Get
        Set
            Me.zast_icField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_dat_nar() As String
        Get
            Return Me.zast_dat_narField
        End Get
        Set
            Me.zast_dat_narField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property stat() As String
        Get
            Return Me.statField
        End Get
        Set
            Me.statField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property c_pracufo() As Double
        Get
            Return Me.c_pracufoField
        End Get
        Set
            Me.c_pracufoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property c_pracufoSpecified() As Boolean
        Get
            Return Me.c_pracufoFieldSpecified
        End Get
        Set
            Me.c_pracufoFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_ev_cislo() As String
        Get
            Return Me.zast_ev_cisloField
        End Get
        Set
            Me.zast_ev_cisloField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property dic() As String
        Get
            Return Me.dicField
        End Get
        Set
            Me.dicField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_kod() As String
        Get
            Return Me.zast_kodField
        End Get
        Set
            Me.zast_kodField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_prijmeni() As String
        Get
            Return Me.zast_prijmeniField
        End Get
        Set
            Me.zast_prijmeniField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ulice() As String
        Get
            Return Me.uliceField
        End Get
        Set
            Me.uliceField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property c_orient() As String
        Get
            Return Me.c_orientField
        End Get
        Set
            Me.c_orientField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property opr_jmeno() As String
        Get
            Return Me.opr_jmenoField
        End Get
        Set
            Me.opr_jmenoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zkrobchjm() As String
        Get
            Return Me.zkrobchjmField
        End Get
        Set
            Me.zkrobchjmField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property zast_jmeno() As String
        Get
            Return Me.zast_jmenoField
        End Get
        Set
            Me.zast_jmenoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property sest_prijmeni() As String
        Get
            Return Me.sest_prijmeniField
        End Get
        Set
            Me.sest_prijmeniField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property psc() As String
        Get
            Return Me.pscField
        End Get
        Set
            Me.pscField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property sest_jmeno() As String
        Get
            Return Me.sest_jmenoField
        End Get
        Set
            Me.sest_jmenoField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property opr_postaveni() As String
        Get
            Return Me.opr_postaveniField
        End Get
        Set
            Me.opr_postaveniField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property sest_telef() As String
        Get
            Return Me.sest_telefField
        End Get
        Set
            ' As with every setter in this class, the value is stored as given: an empty string is
            ' written as an empty attribute, and Nothing drops the attribute.
            Me.sest_telefField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer calls this constructor before filling properties from the attributes it finds,
    ''' and ComClass needs it for creation from COM. Attributes missing from the input stay Nothing
    ''' or zero, and their Specified flags stay False.
    ''' </summary>
    Public Sub New()
        MyBase.New()
    End Sub

End Class
