' Holds a record for XmlSerializer made of KPF, NPF, PFO and TZU values, a list of T elements, and
' dod, ddo and zdroj attributes. KPF, PFO, TZU, dod, ddo and zdroj each have an XmlIgnore'd
' Specified flag: the serializer sets the flag True when it reads the value and writes the value
' only while the flag is True, so callers filling the object must set both. Each property only
' reads or writes its backing field, and the class is exposed to COM under the GUIDs it declares.
Option Explicit On
Option Strict On

Imports System.ComponentModel
Imports System.Diagnostics.CodeAnalysis
Imports System.Runtime.InteropServices
Imports System.Web.Services
Imports System.Xml
Imports System.Xml.Serialization

Namespace AresGetXmlBasic

    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlType(Namespace:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"), _
     Microsoft.VisualBasic.ComClass(pravni_forma.ClassId, pravni_forma.InterfaceId, pravni_forma.EventsId)> _
    Public Class pravni_forma

        Public Const ClassId As String = "AA57C6B4-C9E6-4DA8-A901-DDBDB3E44D49"
        Public Const InterfaceId As String = "F4DD9FDE-554F-4863-9DC9-228AE55C196D"
        Public Const EventsId As String = "B0DAB0D7-2ED6-4EFF-A78D-A942207D8C8C"

        ''' <summary>
        ''' Short holds -32768 through 32767; an out-of-range KPF in the XML makes deserialization
        ''' fail, and 0 together with KPFSpecified False means the element was absent.
        ''' </summary>
        Private kPFField As Short

        Private kPFFieldSpecified As Boolean

        Private nPFField As String

        Private pFOField As pf_osoba

        Private pFOFieldSpecified As Boolean

        ''' <summary>
        ''' Nothing and an empty array both write no T elements.
        ''' </summary>
        Private tField() As textType

        Private tZUField As tzu_osoba

        Private tZUFieldSpecified As Boolean

        Private dodField As DateTime

        Private dodFieldSpecified As Boolean

        Private ddoField As DateTime

        Private ddoFieldSpecified As Boolean

        Private zdrojField As zdroj_type

        Private zdrojFieldSpecified As Boolean

        Public Sub New()
            MyBase.New()
        End Sub

        Public Property KPF() As Short
            Get
                Return Me.kPFField
            End Get
            Set
                Me.kPFField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property KPFSpecified() As Boolean
            Get
                Return Me.kPFFieldSpecified
            End Get
            Set
                Me.kPFFieldSpecified = value
            End Set
        End Property

        Public Property NPF() As String
            Get
                Return Me.nPFField
            End Get
            Set
                Me.nPFField = value
            End Set
        End Property

        ''' <summary>
        ''' PFO is written only when PFOSpecified is True; otherwise the serializer leaves it out,
        ''' whatever it holds.
        ''' </summary>
        Public Property PFO() As pf_osoba
            Get
                Return Me.pFOField
            End Get
            Set
                Me.pFOField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property PFOSpecified() As Boolean
            Get
                Return Me.pFOFieldSpecified
            End Get
            Set
                Me.pFOFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' XmlElement("T") flattens the array: each item is written as its own T element directly
        ''' inside the record, with no wrapping element, and repeated T elements are gathered back
        ''' into the array in document order on read. The setter stores the caller's array itself,
        ''' so later edits to that array show through T.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("T")>
        Public Property T() As textType()
            Get
                Return Me.tField
            End Get
            Set
                Me.tField = value
            End Set
        End Property

        Public Property TZU() As tzu_osoba
            Get
                Return Me.tZUField
            End Get
            Set
                Me.tZUField = value
            End Set
        End Property

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property TZUSpecified() As Boolean
            Get
                Return Me.tZUFieldSpecified
            End Get
            Set
                Me.tZUFieldSpecified = value
            End Set
        End Property

        ''' <summary>
        ''' Date-only attribute: the time of day is dropped on write, and the attribute appears only
        ''' when dodSpecified is True; ddo below follows the same rule.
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

        <System.Xml.Serialization.XmlIgnoreAttribute()>
        Public Property dodSpecified() As Boolean
            Get
                Return Me.dodFieldSpecified
            End Get
            Set
                Me.dodFieldSpecified = value
            End Set
        End Property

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
        ''' zdroj is written as an attribute only when zdrojSpecified is True, and after a read the
        ''' flag tells whether the document carried it.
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
