' Holds one group of XML attribute values for XmlSerializer. Each public property passes straight
' through to a private backing field. The class attributes expose the type to COM and to binary
' serialization, and mark it as an anonymous XML type. Numeric attributes each have a Boolean
' companion flag: the serializer checks the flag before writing the value and sets it after
' reading one. String attributes are written whenever they are not Nothing. The constructor seeds
' two of the strings, so a fresh instance already carries those attributes.
Option Strict Off
Option Explicit On

''' <summary>
''' With AnonymousType the element name comes from the member that contains this object, not from
''' the class. ComClass takes its COM identity from the three constants below.
''' </summary>
<Serializable(), _
 System.ComponentModel.DesignerCategory("code"), _
 System.Xml.Serialization.XmlType(AnonymousType:=True), _
 Microsoft.VisualBasic.ComClass(PisemnostDPHSHVVetaD.ClassId, PisemnostDPHSHVVetaD.InterfaceId, PisemnostDPHSHVVetaD.EventsId), _
 System.Diagnostics.DebuggerStepThrough(), _
 System.CodeDom.Compiler.GeneratedCodeAttribute("xsd", "2.0.50727.42")> Public Class PisemnostDPHSHVVetaD

    ''' <summary>
    ''' These class, interface and events identifiers are fixed for COM registration. Changing one
    ''' gives the class a new COM identity, so existing COM callers no longer bind to it.
    ''' </summary>
    Public Const ClassId As String = "B3B132A0-C506-4bea-BC0F-7AFDC5234949"
    Public Const InterfaceId As String = "84D9FC46-0284-49c7-B8EB-DBC7755F4B89"
    Public Const EventsId As String = "A7EB7013-BA29-486d-AE0B-4B3066DDAC10"

    ''' <summary>
    ''' Apart from the constructor, these fields are reached only through the properties below.
    ''' XmlSerializer works on the properties, while Serializable binary serialization copies these
    ''' fields directly.
    ''' </summary>
    Private k_uladisField As String

    ''' <summary>
    ''' An unset Integer reads as 0, and the serializer cannot tell that from a real 0. The paired
    ''' Specified flag that follows carries that distinction instead.
    ''' </summary>
    Private mesicField As Integer

    ''' <summary>
    ''' The flag starts False, so mesic stays out of the output until a caller sets it. For example,
    ''' mesic = 3 with the flag still False writes no mesic attribute at all.
    ''' </summary>
    Private mesicFieldSpecified As Boolean

    Private ctvrtField As Integer

    Private ctvrtFieldSpecified As Boolean

    Private poc_radkuField As Integer

    Private poc_radkuFieldSpecified As Boolean

    Private pln_poc_celkField As Integer

    Private pln_poc_celkFieldSpecified As Boolean

    Private rokField As Integer

    Private rokFieldSpecified As Boolean

    ''' <summary>
    ''' The serializer writes a Double in culture-invariant form, so 1234.5 is emitted as 1234.5
    ''' whatever the thread culture.
    ''' </summary>
    Private suma_plnField As Double

    Private suma_plnFieldSpecified As Boolean

    ''' <summary>
    ''' String fields have no Specified flag: Nothing omits the attribute, while an empty string
    ''' writes it with an empty value.
    ''' </summary>
    Private d_poddpField As String

    Private poc_stranField As Integer

    Private poc_stranFieldSpecified As Boolean

    Private shvies_formaField As String

    Private dokumentField As String

    ''' <remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property k_uladis() As String
        Get
            Return Me.k_uladisField
        End Get
        Set
            Me.k_uladisField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property mesic() As Integer
        Get
            Return Me.mesicField
        End Get
        Set
            Me.mesicField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property mesicSpecified() As Boolean
        Get
            ' XmlIgnore keeps this flag itself out of the XML. On reading, the serializer sets it
            ' True when the mesic attribute is present, so callers can test it to learn whether
            ' the input supplied a value.
            Return Me.mesicFieldSpecified
        End Get
        Set
            Me.mesicFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property ctvrt() As Integer
        Get
            Return Me.ctvrtField
        End Get
        Set
            Me.ctvrtField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property ctvrtSpecified() As Boolean
        Get
            Return Me.ctvrtFieldSpecified
        End Get
        Set
            Me.ctvrtFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property poc_radku() As Integer
        Get
            Return Me.poc_radkuField
        End Get
        Set
            Me.poc_radkuField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property poc_radkuSpecified() As Boolean
        Get
            Return Me.poc_radkuFieldSpecified
        End Get
        Set
            Me.poc_radkuFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property pln_poc_celk() As Integer
        Get
            Return Me.pln_poc_celkField
        End Get
        Set
            Me.pln_poc_celkField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property pln_poc_celkSpecified() As Boolean
        Get
            Return Me.pln_poc_celkFieldSpecified
        End Get
        Set
            Me.pln_poc_celkFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property rok() As Integer
        Get
            Return Me.rokField
        End Get
        Set
            Me.rokField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property rokSpecified() As Boolean
        Get
            Return Me.rokFieldSpecified
        End Get
        Set
            Me.rokFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property suma_pln() As Double
        Get
            Return Me.suma_plnField
        End Get
        Set
            Me.suma_plnField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property suma_plnSpecified() As Boolean
        Get
            Return Me.suma_plnFieldSpecified
        End Get
        Set
            Me.suma_plnFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property d_poddp() As String
        Get
            Return Me.d_poddpField
        End Get
        Set
            Me.d_poddpField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property poc_stran() As Integer
        Get
            Return Me.poc_stranField
        End Get
        Set
            Me.poc_stranField = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlIgnoreAttribute()> _
    Public Property poc_stranSpecified() As Boolean
        Get
            Return Me.poc_stranFieldSpecified
        End Get
        Set
            Me.poc_stranFieldSpecified = value
        End Set
    End Property

    '''<remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property shvies_forma() As String
        Get
            Return Me.shvies_formaField
        End Get
        Set
            Me.shvies_formaField = value
        End Set
    End Property

    ''' <remarks/>
    <System.Xml.Serialization.XmlAttributeAttribute()> _
    Public Property dokument() As String
        Get
            Return Me.dokumentField
        End Get
        Set
            Me.dokumentField = value
        End Set
    End Property

    ''' <summary>
    ''' XmlSerializer needs this public parameterless constructor and runs it before applying
    ''' attributes. Two defaults therefore survive when the input lacks those attributes and are
    ''' overwritten when it has them. ComClass also needs it for creation from COM.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        ' Because these are plain strings, both defaults are written on every serialization unless
        ' a caller replaces them with Nothing.
        Me.k_uladisField = "DPH"
        Me.dokumentField = "SHV"
    End Sub

End Class
