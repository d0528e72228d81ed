' Defines the XML-serializable classes for one SOAP service's reply and the event arguments that
' deliver that reply after an asynchronous call. StatusType holds the reply's generation date, a
' numeric code and a text. InformaceOPlatciType holds one subject's attributes and an array of
' ZverejnenyUcetType entries. Each entry wraps either a StandardniUcetType or a
' NestandardniUcetType. Optional value-typed fields are paired with Boolean ...Specified flags
' that XmlSerializer consults, because the values themselves cannot be Nothing. The two
' completed-event classes unpack a two-slot result array: slot 0 holds the StatusType and slot 1
' holds the InformaceOPlatciType array.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsCrpDph
    
    ''' <summary>
    ''' Every property is written as an XML attribute of the element, except bezVypisuUctuSpecified,
    ''' which the serializer never writes and only uses to decide whether bezVypisuUctu appears.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Class StatusType
        
        Private odpovedGenerovanaField As Date
        
        Private statusCodeField As Integer
        
        Private statusTextField As String
        
        Private bezVypisuUctuField As BezVypisuUctuType
        
        Private bezVypisuUctuFieldSpecified As Boolean
        
        ''' <summary>
        ''' With the "date" data type, only the calendar date is written and read, so any time of
        ''' day set here is lost on output. There is no Specified partner, so the attribute is
        ''' always written, and it stays at Date's default value when it is missing on input.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property odpovedGenerovana() As Date
            Get
                Return Me.odpovedGenerovanaField
            End Get
            Set
                Me.odpovedGenerovanaField = value
            End Set
        End Property
        
        ''' <summary>
        ''' statusCode also has no Specified partner, so it is always emitted. A reply without the
        ''' attribute leaves it at 0, and 0 cannot be told apart from a real 0.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property statusCode() As Integer
            Get
                Return Me.statusCodeField
            End Get
            Set
                Me.statusCodeField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property statusText() As String
            Get
                Return Me.statusTextField
            End Get
            Set
                Me.statusTextField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This enum attribute is written only while bezVypisuUctuSpecified is True. On input, the
        ''' serializer sets that flag to True when the attribute is present. Check the flag before
        ''' relying on the value, because otherwise the value is just the enum's default.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property bezVypisuUctu() As BezVypisuUctuType
            Get
                Return Me.bezVypisuUctuField
            End Get
            Set
                Me.bezVypisuUctuField = value
            End Set
        End Property
        
        ''' <summary>
        ''' XmlIgnore keeps this flag out of the XML itself. XmlSerializer recognises the property
        ''' by its name pattern, value name plus "Specified", and treats it as the presence switch
        ''' for bezVypisuUctu.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property bezVypisuUctuSpecified() As Boolean
            Get
                Return Me.bezVypisuUctuFieldSpecified
            End Get
            Set
                Me.bezVypisuUctuFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Class NestandardniUcetType
        
        ''' <summary>
        ''' The account number is kept as text with no numeric parsing. A Nothing value leaves the
        ''' attribute out of the written element.
        ''' </summary>
        Private cisloField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cislo() As String
            Get
                Return Me.cisloField
            End Get
            Set
                Me.cisloField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Class StandardniUcetType
        
        ''' <summary>
        ''' All three parts are strings written as separate attributes. None of them is checked or
        ''' combined here, so a missing attribute simply reads back as Nothing.
        ''' </summary>
        Private predcisliField As String
        
        Private cisloField As String
        
        Private kodBankyField As String
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property predcisli() As String
            Get
                Return Me.predcisliField
            End Get
            Set
                Me.predcisliField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cislo() As String
            Get
                Return Me.cisloField
            End Get
            Set
                Me.cisloField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property kodBanky() As String
            Get
                Return Me.kodBankyField
            End Get
            Set
                Me.kodBankyField = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Class ZverejnenyUcetType
        
        ''' <summary>
        ''' Item holds exactly one of two account shapes, and its declared type is Object, so
        ''' callers must test the runtime type after reading.
        ''' </summary>
        Private itemField As Object
        
        Private datumZverejneniField As Date
        
        Private datumZverejneniUkonceniField As Date
        
        Private datumZverejneniUkonceniFieldSpecified As Boolean
        
        ''' <summary>
        ''' These two attributes map element names to types. On input, "nestandardniUcet" yields a
        ''' NestandardniUcetType and "standardniUcet" yields a StandardniUcetType. On output, the
        ''' runtime type picks the element name. Assigning any other type makes serialization fail.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("nestandardniUcet", GetType(NestandardniUcetType)),  _
         System.Xml.Serialization.XmlElementAttribute("standardniUcet", GetType(StandardniUcetType))>  _
        Public Property Item() As Object
            Get
                Return Me.itemField
            End Get
            Set
                Me.itemField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This date is always written, date part only, because it has no Specified partner.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property datumZverejneni() As Date
            Get
                Return Me.datumZverejneniField
            End Get
            Set
                Me.datumZverejneniField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The end date is optional. It is written only while datumZverejneniUkonceniSpecified is
        ''' True, and after reading, that flag tells whether the reply carried it.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property datumZverejneniUkonceni() As Date
            Get
                Return Me.datumZverejneniUkonceniField
            End Get
            Set
                Me.datumZverejneniUkonceniField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property datumZverejneniUkonceniSpecified() As Boolean
            Get
                Return Me.datumZverejneniUkonceniFieldSpecified
            End Get
            Set
                Me.datumZverejneniUkonceniFieldSpecified = value
            End Set
        End Property
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(Namespace:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Class InformaceOPlatciType
        
        Private zverejneneUctyField() As ZverejnenyUcetType
        
        Private dicField As String
        
        Private nespolehlivyPlatceField As NespolehlivyPlatceType
        
        Private datumZverejneniNespolehlivostiField As Date
        
        Private datumZverejneniNespolehlivostiFieldSpecified As Boolean
        
        Private cisloFuField As String
        
        ''' <summary>
        ''' The array is written as a wrapper element named after the property, with one "ucet"
        ''' child per entry. When the wrapper is absent on input, the property stays Nothing, so
        ''' callers must handle that case as well as an empty array.
        ''' </summary>
        <System.Xml.Serialization.XmlArrayItemAttribute("ucet", IsNullable:=false)>  _
        Public Property zverejneneUcty() As ZverejnenyUcetType()
            Get
                Return Me.zverejneneUctyField
            End Get
            Set
                Me.zverejneneUctyField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dic() As String
            Get
                Return Me.dicField
            End Get
            Set
                Me.dicField = value
            End Set
        End Property
        
        ''' <summary>
        ''' This enum attribute has no Specified partner, so it is always emitted. When it is absent
        ''' on input, it holds the enum's default value.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property nespolehlivyPlatce() As NespolehlivyPlatceType
            Get
                Return Me.nespolehlivyPlatceField
            End Get
            Set
                Me.nespolehlivyPlatceField = value
            End Set
        End Property
        
        ''' <summary>
        ''' The optional publication date comes with the flag below. It is date-only, like the other
        ''' date attributes.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="date")>  _
        Public Property datumZverejneniNespolehlivosti() As Date
            Get
                Return Me.datumZverejneniNespolehlivostiField
            End Get
            Set
                Me.datumZverejneniNespolehlivostiField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property datumZverejneniNespolehlivostiSpecified() As Boolean
            Get
                Return Me.datumZverejneniNespolehlivostiFieldSpecified
            End Get
            Set
                Me.datumZverejneniNespolehlivostiFieldSpecified = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property cisloFu() As String
            Get
                Return Me.cisloFuField
            End Get
            Set
                Me.cisloFuField = value
            End Set
        End Property
    End Class
    
    ''' <summary>
    ''' Carries one asynchronous call's outcome. The base class keeps the error, the cancellation
    ''' flag and the caller's userState, and this class keeps the raw result array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getStatusNespolehlivyPlatceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        ''' <summary>
        ''' Slot 0 of the result array is the operation's main return value.
        ''' </summary>
        Public ReadOnly Property Result() As StatusType
            Get
                ' This call runs first, so a failed call rethrows its stored error wrapped in a
                ' TargetInvocationException. A cancelled call throws InvalidOperationException. In
                ' both cases the result array is never indexed.
                Me.RaiseExceptionIfNecessary
                ' With Option Strict on, this is a checked cast: a slot holding another type
                ' raises InvalidCastException instead of returning Nothing.
                Return CType(Me.results(0),StatusType)
            End Get
        End Property
        
        ''' <summary>
        ''' Slot 1 holds the second output, the per-subject array. It is guarded the same way as
        ''' Result.
        ''' </summary>
        Public ReadOnly Property statusPlatceDPH() As InformaceOPlatciType()
            Get
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),InformaceOPlatciType())
            End Get
        End Property
    End Class
    
    ''' <summary>
    ''' Same layout and slot order as getStatusNespolehlivyPlatceCompletedEventArgs: slot 0 is the
    ''' StatusType and slot 1 is the InformaceOPlatciType array.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getSeznamNespolehlivyPlatceCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs
        
        Private results() As Object
        
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub
        
        Public ReadOnly Property Result() As StatusType
            Get
                ' The guard runs before indexing, so errors and cancellation surface here and not
                ' as index or cast failures.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),StatusType)
            End Get
        End Property
        
        Public ReadOnly Property statusPlatceDPH() As InformaceOPlatciType()
            Get
                ' Slot 1 is read only after the same error and cancellation check.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(1),InformaceOPlatciType())
            End Get
        End Property
    End Class
    
End Namespace
