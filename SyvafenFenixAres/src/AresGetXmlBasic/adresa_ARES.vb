' Two data classes carry address records between objects and XML through XmlSerializer:
' adresa_ARES is the outer record and holds an optional adresa_UIR in its AU property, so reading
' an outer element also builds the nested one from its AU child. Every property only stores into
' or returns its private backing field, with no validation, conversion or defaulting. The Integer,
' SByte, DateTime and zdroj members each have an XmlIgnore'd Specified flag that the serializer
' sets after reading and checks before writing, so a value is emitted only when its flag is True.
' Both classes are also exposed to COM under the fixed GUIDs they declare.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Xml
Imports System.Xml.Serialization

Namespace AresGetXmlBasic

    ''' <summary>
    ''' Nested address record in its own XML namespace, distinct from that of adresa_ARES; XmlType
    ''' sets the namespace of the type, and its member elements are written in that namespace.
    ''' ComClass makes the public properties callable from COM through interfaces tied to the three
    ''' GUID constants below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/uvis_datatypes/v_1.0.3"), _
     Microsoft.VisualBasic.ComClass(adresa_UIR.ClassId, adresa_UIR.InterfaceId, adresa_UIR.EventsId)> _
    Public Class adresa_UIR

        ''' <summary>
        ''' COM registers the class, its default interface and its events interface under these
        ''' identities; changing any of them leaves COM clients bound to the old values unable to
        ''' find the class.
        ''' </summary>
        Public Const ClassId As String = "B7A5B35E-859F-42A2-AFA9-4C4324254D9C"
        Public Const InterfaceId As String = "59DF9C91-C747-4B1C-A82A-1DDDBA812AE0"
        Public Const EventsId As String = "77AE638D-1F36-4806-90C9-2C9896077861"

        Private kOLField As String

        Private kkField As String

        Private kOKField As String

        Private koField As String

        Private kPOField As String

        Private kSOField As String

        Private knField As String

        Private kCOField As String

        Private kMCField As String

        Private pSCField As String

        Private kULField As String

        ''' <summary>
        ''' Backing store for CD; as a value type it can't be Nothing, so 0 alone can't tell an
        ''' absent element from a real zero, and cdFieldSpecified carries that difference.
        ''' </summary>
        Private cdField As Integer

        Private cdFieldSpecified As Boolean

        ''' <summary>
        ''' SByte limits TCD to -128 through 127; an XML value outside that range makes
        ''' deserialization fail rather than wrap.
        ''' </summary>
        Private tCDField As SByte

        Private tCDFieldSpecified As Boolean

        Private coField As String

        Private pCOField As String

        Private kaField As String

        Private kOBField As String

        Private pCDField As String

        ''' <summary>
        ''' XmlSerializer and COM activation both create instances through a public parameterless
        ''' constructor, so adding required parameters here breaks both.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub

        Public Property KOL() As String
            Get
                Return Me.kOLField
            End Get
            Set
                Me.kOLField = value
            End Set
        End Property

        Public Property KK() As String
            Get
                Return Me.kkField
            End Get
            Set
                Me.kkField = value
            End Set
        End Property

        ''' <summary>
        ''' DataType integer maps KOK to the XML Schema integer type while keeping it as text, so
        ''' the digits are not limited by the range of Integer or Long.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer")>
        Public Property KOK() As String
            Get
                Return Me.kOKField
            End Get
            Set
                Me.kOKField = value
            End Set
        End Property

        Public Property KO() As String
            Get
                Return Me.koField
            End Get
            Set
                Me.koField = value
            End Set
        End Property

        Public Property KPO() As String
            Get
                Return Me.kPOField
            End Get
            Set
                Me.kPOField = value
            End Set
        End Property

        Public Property KSO() As String
            Get
                Return Me.kSOField
            End Get
            Set
                Me.kSOField = value
            End Set
        End Property

        Public Property KN() As String
            Get
                Return Me.knField
            End Get
            Set
                Me.knField = value
            End Set
        End Property

        Public Property KCO() As String
            Get
                Return Me.kCOField
            End Get
            Set
                Me.kCOField = value
            End Set
        End Property

        Public Property KMC() As String
            Get
                Return Me.kMCField
            End Get
            Set
                Me.kMCField = value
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

        Public Property KUL() As String
            Get
                Return Me.kULField
            End Get
            Set
                Me.kULField = value
            End Set
        End Property

        ''' <summary>
        ''' CD is written only when CDSpecified is True; for example CD = 5 with CDSpecified left
        ''' False produces no CD element at all.
        ''' </summary>
        Public Property CD() As Integer
            Get
                Return Me.cdField
            End Get
            Set
                Me.cdField = value
            End Set
        End Property

        ''' <summary>
        ''' XmlIgnore keeps this flag itself out of the XML, yet the serializer links it to CD by
        ''' its name, setting it True when a CD element is read; after reading a document without CD
        ''' the pair is CD = 0, CDSpecified = False. Renaming either property breaks the link.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property CDSpecified() As Boolean
            Get
                Return Me.cdFieldSpecified
            End Get
            Set
                Me.cdFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same pairing as CD: TCD is emitted only while TCDSpecified is True.
        ''' </summary>
        Public Property TCD() As SByte
            Get
                Return Me.tCDField
            End Get
            Set
                Me.tCDField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TCDSpecified() As Boolean
            Get
                Return Me.tCDFieldSpecified
            End Get
            Set
                Me.tCDFieldSpecified = value
            End Set
        End Property

        Public Property CO() As String
            Get
                Return Me.coField
            End Get
            Set
                Me.coField = value
            End Set
        End Property

        Public Property PCO() As String
            Get
                Return Me.pCOField
            End Get
            Set
                Me.pCOField = value
            End Set
        End Property

        Public Property KA() As String
            Get
                Return Me.kaField
            End Get
            Set
                Me.kaField = value
            End Set
        End Property

        Public Property KOB() As String
            Get
                Return Me.kOBField
            End Get
            Set
                Me.kOBField = value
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

    ''' <summary>
    ''' Outer address record in its own XML namespace: the simple parts are child elements, while
    ''' dod, ddo and zdroj are attributes on the record's element. It holds the nested adresa_UIR in
    ''' AU and follows the same ComClass and Specified conventions as adresa_UIR, under its own
    ''' GUIDs.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"), _
     Microsoft.VisualBasic.ComClass(adresa_ARES.ClassId, adresa_ARES.InterfaceId, adresa_ARES.EventsId)> _
    Public Class adresa_ARES

        ''' <summary>
        ''' COM identities for this class; they must differ from those of adresa_UIR, since each
        ''' ComClass needs its own class, interface and events GUIDs.
        ''' </summary>
        Public Const ClassId As String = "E64C7FED-172D-4931-9FAB-EE92756B6526"
        Public Const InterfaceId As String = "012AFF85-B2FC-410E-8636-A9E2E8BCBE2C"
        Public Const EventsId As String = "313AF570-0687-42E6-AF66-9B6B5207E997"

        Private iDAField As String

        Private ksField As String

        Private nsField As String

        Private nOKField As String

        Private nField As String

        Private nCOField As String

        Private nMCField As String

        Private nuField As String

        Private cdField As Integer

        Private cdFieldSpecified As Boolean

        Private tCDField As SByte

        Private tCDFieldSpecified As Boolean

        Private coField As String

        Private caField As String

        Private pSCField As String

        Private zahr_PSCField As String

        Private atField As String

        ''' <summary>
        ''' Nothing here means no AU element is written, and reading a record without AU leaves it
        ''' Nothing, so callers must check it before reading its members.
        ''' </summary>
        Private auField As adresa_UIR

        ''' <summary>
        ''' DateTime defaults to DateTime.MinValue, and that default is written only if
        ''' dodFieldSpecified is set.
        ''' </summary>
        Private dodField As DateTime

        Private dodFieldSpecified As Boolean

        Private ddoField As DateTime

        Private ddoFieldSpecified As Boolean

        Private zdrojField As zdroj_type

        Private zdrojFieldSpecified As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property IDA() As String
            Get
                Return Me.iDAField
            End Get
            Set
                Me.iDAField = value
            End Set
        End Property

        Public Property KS() As String
            Get
                Return Me.ksField
            End Get
            Set
                Me.ksField = value
            End Set
        End Property

        Public Property NS() As String
            Get
                Return Me.nsField
            End Get
            Set
                Me.nsField = value
            End Set
        End Property

        Public Property NOK() As String
            Get
                Return Me.nOKField
            End Get
            Set
                Me.nOKField = value
            End Set
        End Property

        Public Property N() As String
            Get
                Return Me.nField
            End Get
            Set
                Me.nField = value
            End Set
        End Property

        Public Property NCO() As String
            Get
                Return Me.nCOField
            End Get
            Set
                Me.nCOField = value
            End Set
        End Property

        Public Property NMC() As String
            Get
                Return Me.nMCField
            End Get
            Set
                Me.nMCField = value
            End Set
        End Property

        Public Property NU() As String
            Get
                Return Me.nuField
            End Get
            Set
                Me.nuField = value
            End Set
        End Property

        Public Property CD() As Integer
            Get
                Return Me.cdField
            End Get
            Set
                Me.cdField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property CDSpecified() As Boolean
            Get
                Return Me.cdFieldSpecified
            End Get
            Set
                Me.cdFieldSpecified = value
            End Set
        End Property

        Public Property TCD() As SByte
            Get
                Return Me.tCDField
            End Get
            Set
                Me.tCDField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TCDSpecified() As Boolean
            Get
                Return Me.tCDFieldSpecified
            End Get
            Set
                Me.tCDFieldSpecified = value
            End Set
        End Property

        Public Property CO() As String
            Get
                Return Me.coField
            End Get
            Set
                Me.coField = value
            End Set
        End Property

        Public Property CA() As String
            Get
                Return Me.caField
            End Get
            Set
                Me.caField = value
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

        Public Property Zahr_PSC() As String
            Get
                Return Me.zahr_PSCField
            End Get
            Set
                Me.zahr_PSCField = value
            End Set
        End Property

        Public Property AT() As String
            Get
                Return Me.atField
            End Get
            Set
                Me.atField = value
            End Set
        End Property

        ''' <summary>
        ''' Serialized as an AU child element whose own children come from the adresa_UIR members.
        ''' The setter stores the reference as given, so one adresa_UIR assigned to two records is
        ''' shared, and a change made through one shows in both.
        ''' </summary>
        Public Property AU() As adresa_UIR
            Get
                Return Me.auField
            End Get
            Set
                Me.auField = value
            End Set
        End Property

        ''' <summary>
        ''' Written as an XML attribute, and DataType date keeps only the calendar date: the time of
        ''' day is dropped on write, and a value read back has a midnight time. The attribute
        ''' appears only when dodSpecified is True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
        Public Property dod() As DateTime
            Get
                Return Me.dodField
            End Get
            Set
                Me.dodField = value
            End Set
        End Property

        ''' <summary>
        ''' The serializer sets this when the dod attribute is present on read; code that builds
        ''' records must set it to True, or the dod value is left out without any error.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Same date handling as dod: written as a date-only attribute, and only when ddoSpecified
        ''' is True.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>
        Public Property ddo() As DateTime
            Get
                Return Me.ddoField
            End Get
            Set
                Me.ddoField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property ddoSpecified() As Boolean
            Get
                Return Me.ddoFieldSpecified
            End Get
            Set
                Me.ddoFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' zdroj is an attribute on the record's element rather than a child element, and
        ''' zdrojSpecified decides whether it is written.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>
        Public Property zdroj() As zdroj_type
            Get
                Return Me.zdrojField
            End Get
            Set
                Me.zdrojField = value
            End Set
        End Property

        ''' <summary>
        ''' Stays False after reading a record without a zdroj attribute; zdroj then holds its
        ''' type's default rather than a value from the document.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property zdrojSpecified() As Boolean
            Get
                Return Me.zdrojFieldSpecified
            End Get
            Set
                Me.zdrojFieldSpecified = value
            End Set
        End Property
    End Class
End Namespace
