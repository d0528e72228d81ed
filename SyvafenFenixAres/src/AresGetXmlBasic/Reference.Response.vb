' Defines the objects that XmlSerializer fills from a response document. Ares_odpovedi is the
' root: it holds a flat list of odpoved_basic records and an optional Fault. Each odpoved_basic
' nests an error_ARES, a vysledek_hledani and further records. Every class keeps its values in
' plain fields behind properties and is registered for COM, so COM and .NET callers read the same
' values. GetXmlFileCompletedEventArgs holds the raw results array of an asynchronous call. It
' returns the first element as an Ares_odpovedi only after rethrowing any failure or cancellation.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

Namespace AresGetXmlBasic
    
    ''' <summary>
    ''' XmlType binds this type to the datatypes schema namespace for serialization. ComClass
    ''' exposes it to COM under the three GUIDs that the constants below repeat.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClassAttribute("2CC53C6F-010D-45DA-B5CD-BB71ECD9C248", "C2BB3B5B-1E77-4AA4-A24E-EB8240364AB7", "ECFA4026-3ACB-4D56-9057-8872B6F3F448")>  _
    Public Class vysledek_hledani
        
        ''' <summary>
        ''' These three values must stay equal to the GUIDs in the ComClass attribute, in the same
        ''' order: class, interface, events.
        ''' </summary>
        Public Const ClassId As String = "2CC53C6F-010D-45DA-B5CD-BB71ECD9C248"
        Public Const InterfaceId As String = "C2BB3B5B-1E77-4AA4-A24E-EB8240364AB7"
        Public Const EventsId As String = "ECFA4026-3ACB-4D56-9057-8872B6F3F448"
        
        ''' <summary>
        ''' This holds 0 when the response has no K element, so 0 cannot be told apart from a
        ''' missing value.
        ''' </summary>
        Private kField As Integer
        
        ''' <summary>
        ''' With DataType "date", only the day is written and read; any time of day set here is
        ''' dropped on output, and values read in come back at midnight.
        ''' </summary>
        Private dvField As Date
        
        ''' <summary>
        ''' This is paired with dvField. XmlSerializer writes DV only when this is True, and sets it
        ''' True when a DV element is read. False therefore means DV was absent and dvField holds
        ''' Date's default value.
        ''' </summary>
        Private dvFieldSpecified As Boolean
        
        Private tField As String
        
        ''' <summary>
        ''' All fields keep their type defaults, so an instance is usable at once without further
        ''' setup.
        ''' </summary>
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property K() As Integer
            Get
                Return Me.kField
            End Get
            Set
                Me.kField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date")>  _
        Public Property DV() As Date
            Get
                Return Me.dvField
            End Get
            Set
                Me.dvField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DVSpecified() As Boolean
            Get
                ' XmlIgnore keeps this flag out of the XML. Code that builds an instance to
                ' serialize must set it to True along with DV, or DV is silently left out.
                Return Me.dvFieldSpecified
            End Get
            Set
                Me.dvFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property T() As String
            Get
                ' This is Nothing when the element is absent; a Nothing value is not written on
                ' output.
                Return Me.tField
            End Get
            Set
                Me.tField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClassAttribute("37AE26A4-B1AA-4017-B888-8C0648EBC897", "6016940E-A795-44B7-8D17-6C390D4114BA", "A9B8F07B-6F20-4BAD-89A2-AD03C533F2C1")>  _
    Public Class error_ARES
        
        ''' <summary>
        ''' These must match the GUIDs in this class's ComClass attribute.
        ''' </summary>
        Public Const ClassId As String = "37AE26A4-B1AA-4017-B888-8C0648EBC897"
        Public Const InterfaceId As String = "6016940E-A795-44B7-8D17-6C390D4114BA"
        Public Const EventsId As String = "A9B8F07B-6F20-4BAD-89A2-AD03C533F2C1"
        
        ''' <summary>
        ''' SByte limits this value to -128 through 127. Deserializing a larger number fails with an
        ''' exception instead of wrapping.
        ''' </summary>
        Private ekField As SByte
        
        ''' <summary>
        ''' This is Nothing unless the response carries an ET element.
        ''' </summary>
        Private etField As String
        
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property EK() As SByte
            Get
                Return Me.ekField
            End Get
            Set
                Me.ekField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property ET() As String
            Get
                Return Me.etField
            End Get
            Set
                Me.etField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_datatypes/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClassAttribute("C250C482-D1D4-4446-9FFB-F6B4FDA6D9FC", "87D036C6-5002-4684-ADDB-3A8F95E7FBFE", "B61928CE-69AA-4CAB-87B5-4475BEB77C76")>  _
    Public Class odpoved_basic
        
        ''' <summary>
        ''' These must match the GUIDs in this class's ComClass attribute.
        ''' </summary>
        Public Const ClassId As String = "C250C482-D1D4-4446-9FFB-F6B4FDA6D9FC"
        Public Const InterfaceId As String = "87D036C6-5002-4684-ADDB-3A8F95E7FBFE"
        Public Const EventsId As String = "B61928CE-69AA-4CAB-87B5-4475BEB77C76"
        
        Private pIDField As Integer
        
        ''' <summary>
        ''' This is Nothing unless the record contains an E element. Readers must check for Nothing
        ''' before using its members.
        ''' </summary>
        Private eField As error_ARES
        
        ''' <summary>
        ''' This is Nothing when the record has no VH element.
        ''' </summary>
        Private vhField As vysledek_hledani
        
        Private pZAField As Integer
        
        Private uVODField As uvod
        
        ''' <summary>
        ''' Because of XmlElement("VBAS") on the array property, each item is a separate VBAS
        ''' element placed directly in the record, with no wrapper element. The array is Nothing
        ''' when none appear.
        ''' </summary>
        Private vBASField() As vypis_basic
        
        Public Sub New()
            MyBase.New()
        End Sub
        
        '''<remarks/>
        Public Property PID() As Integer
            Get
                Return Me.pIDField
            End Get
            Set
                Me.pIDField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property E() As error_ARES
            Get
                Return Me.eField
            End Get
            Set
                Me.eField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property VH() As vysledek_hledani
            Get
                Return Me.vhField
            End Get
            Set
                Me.vhField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property PZA() As Integer
            Get
                Return Me.pZAField
            End Get
            Set
                Me.pZAField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property UVOD() As uvod
            Get
                Return Me.uVODField
            End Get
            Set
                Me.uVODField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("VBAS")>  _
        Public Property VBAS() As vypis_basic()
            Get
                ' The stored array is returned by reference, so changing its items changes this
                ' record.
                Return Me.vBASField
            End Get
            Set
                Me.vBASField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer_basic/v_1.0.3"),  _
     Microsoft.VisualBasic.ComClassAttribute("193D75D4-0D07-4A30-AA37-B26C457C83C5", "565972CF-EA3E-4CA2-9DA2-EDA87EF2C832", "A8FB40A3-9C04-46CC-8114-7CBE326BA475")>  _
    Public Class Ares_odpovedi
        
        ''' <summary>
        ''' These must match the GUIDs in this class's ComClass attribute.
        ''' </summary>
        Public Const ClassId As String = "193D75D4-0D07-4A30-AA37-B26C457C83C5"
        Public Const InterfaceId As String = "565972CF-EA3E-4CA2-9DA2-EDA87EF2C832"
        Public Const EventsId As String = "A8FB40A3-9C04-46CC-8114-7CBE326BA475"
        
        ''' <summary>
        ''' Each Odpoved element directly under the root becomes one item here, in document order.
        ''' The array is Nothing if there are none.
        ''' </summary>
        Private odpovedField() As odpoved_basic
        
        ''' <summary>
        ''' This is Nothing unless the document contains a Fault element. A caller can test it
        ''' alongside Odpoved to tell error answers from data answers.
        ''' </summary>
        Private faultField As chybova_odpoved
        
        Private odpoved_datum_casField As Date
        
        Private odpoved_pocetField As Integer
        
        Private odpoved_typField As ares_dotaz_typ1
        
        ''' <summary>
        ''' XmlSerializer writes odpoved_typ only while this is True, and sets it True when the
        ''' attribute is read.
        ''' </summary>
        Private odpoved_typFieldSpecified As Boolean
        
        Private vystup_formatField As vystup_format1
        
        Private xsltField As xslt_ks
        
        Private validation_XSLTField As String
        
        Private idField As String
        
        Public Sub New()
            MyBase.New()
            ' odpoved_typ starts as Basic. It is still not written while odpoved_typSpecified is
            ' False. When reading, a missing attribute leaves Basic in place.
            Me.odpoved_typField = Global.Syvafen.Fenix.Ares.AresGetXmlBasic.ares_dotaz_typ1.Basic
            ' The property carries DefaultValue XML, so the serializer leaves vystup_format out
            ' while it equals XML. A document without the attribute keeps XML.
            Me.vystup_formatField = Global.Syvafen.Fenix.Ares.AresGetXmlBasic.vystup_format1.XML
            ' This follows the same default rule as vystup_format: klient is omitted on output and
            ' is assumed when the attribute is missing.
            Me.xsltField = Global.Syvafen.Fenix.Ares.AresGetXmlBasic.xslt_ks.klient
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Odpoved")>  _
        Public Property Odpoved() As odpoved_basic()
            Get
                Return Me.odpovedField
            End Get
            Set
                Me.odpovedField = value
            End Set
        End Property
        
        '''<remarks/>
        Public Property Fault() As chybova_odpoved
            Get
                Return Me.faultField
            End Get
            Set
                Me.faultField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property odpoved_datum_cas() As Date
            Get
                ' There is no Specified flag, so this attribute is always written; if never set,
                ' it carries Date's minimum value.
                Return Me.odpoved_datum_casField
            End Get
            Set
                Me.odpoved_datum_casField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property odpoved_pocet() As Integer
            Get
                ' This is always written, as 0 when unset. Nothing here checks it against the
                ' length of Odpoved.
                Return Me.odpoved_pocetField
            End Get
            Set
                Me.odpoved_pocetField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property odpoved_typ() As ares_dotaz_typ1
            Get
                Return Me.odpoved_typField
            End Get
            Set
                Me.odpoved_typField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property odpoved_typSpecified() As Boolean
            Get
                Return Me.odpoved_typFieldSpecified
            End Get
            Set
                Me.odpoved_typFieldSpecified = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(), _
         System.ComponentModel.DefaultValueAttribute(vystup_format1.XML)>  _
        Public Property vystup_format() As vystup_format1
            Get
                Return Me.vystup_formatField
            End Get
            Set
                Me.vystup_formatField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(), _
         System.ComponentModel.DefaultValueAttribute(xslt_ks.klient)>  _
        Public Property xslt() As xslt_ks
            Get
                Return Me.xsltField
            End Get
            Set
                Me.xsltField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property validation_XSLT() As String
            Get
                ' A Nothing value means the attribute is omitted on output.
                Return Me.validation_XSLTField
            End Get
            Set
                Me.validation_XSLTField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property Id() As String
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class GetXmlFileCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        ''' <summary>
        ''' Friend scope means only code in this assembly constructs it. The results array is kept
        ''' by reference, not copied.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        '''<remarks/>
        Public ReadOnly Property Result() As Ares_odpovedi
            Get
                ' This throws a TargetInvocationException wrapping the call's error if it failed,
                ' or an InvalidOperationException if it was cancelled. results is therefore only
                ' read for a completed call.
                Me.RaiseExceptionIfNecessary
                ' The first element is the deserialized response; CType throws
                ' InvalidCastException if it holds another type.
                Return CType(Me.results(0),Ares_odpovedi)
            End Get
        End Property
    End Class
End Namespace
