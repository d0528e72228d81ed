' Six XML-serializable classes carry the bodies of three web-service operations, each as a request
' type followed by its response type: ZmenDokumentNazev with ZmenDokumentResponse, VratSpisZExtApp
' with VratSpisZExtAppResponse, and VyridDokument with VyridDokumentResponse. A caller fills a
' request's string properties, and XmlSerializer writes them as child elements in the sequence
' their Order values fix. A reply is read into a response object that holds RESULT and ERROR_MSG.
' Every setter stores its value and then calls its own class's RaisePropertyChanged, so listeners
' see each assignment, including those the serializer makes while reading. The classes share no
' state; each instance holds only its own fields.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsEobec4Fx
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class ZmenDokumentNazev
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The backing fields hold the raw text of each element. XmlSerializer ignores private
        ''' fields, so the XML is read and written only through the public properties below.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private dOKUMENT_IDField As String
        
        Private vECField As String
        
        ''' <summary>
        ''' Order:=0 puts USER_NAME first in the request. Once one member of a class carries an
        ''' Order, XmlSerializer requires every serialized member to carry one. A new property
        ''' therefore needs the next number, which would be 5 here, or building the serializer
        ''' fails.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                ' The field is assigned before the event is raised, so a handler that reads
                ' USER_NAME back already gets the new value.
                Me.uSER_NAMEField = value
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EXT_APP_KOD() As String
            Get
                Return Me.eXT_APP_KODField
            End Get
            Set
                Me.eXT_APP_KODField = value
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property
        
        ''' <summary>
        ''' The XML type is xs:integer, but the value is held as a String. The number passes through
        ''' as text, with no Integer or Long range limit, and nothing here checks that it contains
        ''' only digits.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                Return Me.oDBORField
            End Get
            Set
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property
        
        ''' <summary>
        ''' Integer-as-text again. For example, "12345678901234567890" survives exactly, whereas a
        ''' Long, whose maximum has 19 digits, would overflow on it.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property DOKUMENT_ID() As String
            Get
                Return Me.dOKUMENT_IDField
            End Get
            Set
                Me.dOKUMENT_IDField = value
                Me.RaisePropertyChanged("DOKUMENT_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' With no DataType given, VEC is plain xs:string. At Order 4 it is the last element, after
        ''' DOKUMENT_ID.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property VEC() As String
            Get
                Return Me.vECField
            End Get
            Set
                Me.vECField = value
                Me.RaisePropertyChanged("VEC")
            End Set
        End Property
        
        ''' <summary>
        ''' VB backs this event with a hidden delegate field named PropertyChangedEvent.
        ''' RaisePropertyChanged reads that field directly instead of using RaiseEvent.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The delegate is copied to a local before the test. If another thread removes the
            ' last handler between the check and the call, the invocation still uses the non-null
            ' copy.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' With no subscribers, nothing is raised, and the setter's only effect is the field
            ' assignment.
            If (Not (propertyChangedHandler) Is Nothing) Then
                ' Handlers receive this instance as sender. The name string must match the
                ' property name exactly, or bindings keyed on that name will not refresh.
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class ZmenDokumentResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The response has two fields, filled when the reply is deserialized. A field stays
        ''' Nothing if its element is absent from the reply.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' RESULT is declared as xs:nonPositiveInteger, so by the schema it is zero or negative,
        ''' for example "0" or "-3". The String property itself accepts any text and checks nothing.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                Me.rESULTField = value
                Me.RaisePropertyChanged("RESULT")
            End Set
        End Property
        
        ''' <summary>
        ''' ERROR_MSG follows RESULT at Order 1. It is plain text carried alongside the numeric
        ''' result.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ERROR_MSG() As String
            Get
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property
        
        ''' <summary>
        ''' The event is declared separately in each class. Subscribing on one message object does
        ''' not observe any other object.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The same local-copy pattern as the request class guards against a handler being
            ' detached mid-call.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class VratSpisZExtApp
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This request holds four fields. They match VyridDokument's, except that SPIS_ID takes
        ''' the place of DOKUMENT_ID.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private sPIS_IDField As String
        
        ''' <summary>
        ''' USER_NAME and EXT_APP_KOD use the same first two positions as in the other request
        ''' classes. The request types therefore share a common leading element order.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EXT_APP_KOD() As String
            Get
                Return Me.eXT_APP_KODField
            End Get
            Set
                Me.eXT_APP_KODField = value
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property
        
        ''' <summary>
        ''' ODBOR is again xs:integer carried as a String, so values such as "007" are kept as
        ''' written rather than normalised.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                Return Me.oDBORField
            End Get
            Set
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property
        
        ''' <summary>
        ''' SPIS_ID is the last element of this request, at Order 3. It is integer-typed text in the
        ''' same way as ODBOR.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property SPIS_ID() As String
            Get
                Return Me.sPIS_IDField
            End Get
            Set
                Me.sPIS_IDField = value
                Me.RaisePropertyChanged("SPIS_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' PropertyChanged here belongs only to VratSpisZExtApp instances. The setters of this
        ''' class are its sole raisers.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Reading PropertyChangedEvent once into a local avoids a race between the null test
            ' and the invocation.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class VratSpisZExtAppResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' These fields are structured exactly like ZmenDokumentResponse's fields. A reply to this
        ''' operation is read into this class.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' The same nonPositiveInteger contract applies: schema-valid values are "0" or negative
        ''' integers held as text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                Me.rESULTField = value
                Me.RaisePropertyChanged("RESULT")
            End Set
        End Property
        
        ''' <summary>
        ''' Second and final element of the response. It is a string with no DataType constraint.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ERROR_MSG() As String
            Get
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property
        
        ''' <summary>
        ''' Each assignment raises this event, even when the new value equals the old one, because
        ''' the setters do not compare values.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class VyridDokument
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' VyridDokument has the same four leading fields as ZmenDokumentNazev but no VEC. Its
        ''' element list therefore ends at Order 3.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private dOKUMENT_IDField As String
        
        ''' <summary>
        ''' The Order values here run 0 to 3 with no gaps. A new element must keep that sequence
        ''' consistent.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EXT_APP_KOD() As String
            Get
                Return Me.eXT_APP_KODField
            End Get
            Set
                Me.eXT_APP_KODField = value
                Me.RaisePropertyChanged("EXT_APP_KOD")
            End Set
        End Property
        
        ''' <summary>
        ''' ODBOR is integer-typed text. The serializer writes the string as given, so a value like
        ''' "12a" is the caller's responsibility.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                Return Me.oDBORField
            End Get
            Set
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property
        
        ''' <summary>
        ''' DOKUMENT_ID uses the same integer-as-String mapping. For example, "9223372036854775808",
        ''' one past the Long maximum, still round-trips unchanged.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property DOKUMENT_ID() As String
            Get
                Return Me.dOKUMENT_IDField
            End Get
            Set
                Me.dOKUMENT_IDField = value
                Me.RaisePropertyChanged("DOKUMENT_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' The event is fired by RaisePropertyChanged below after each setter stores its value.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Taking a local snapshot of the delegate keeps the later invocation from hitting
            ' Nothing if handlers change concurrently.
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class VyridDokumentResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This is the reply shape for VyridDokument, with the same two fields as the other
        ''' responses.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' RESULT is typed xs:nonPositiveInteger, so "0" and negative numbers such as "-1" are the
        ''' values the schema allows.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                Me.rESULTField = value
                Me.RaisePropertyChanged("RESULT")
            End Set
        End Property
        
        ''' <summary>
        ''' ERROR_MSG comes after RESULT at Order 1. It is Nothing when the element is missing from
        ''' the reply.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ERROR_MSG() As String
            Get
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' This is the last of six identical raise routines. A change to the notification pattern
        ''' has to be repeated in each class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChangedHandler As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChangedHandler) Is Nothing) Then
                ' A new PropertyChangedEventArgs is created for every raise, carrying only the
                ' property name and not the old or new value.
                propertyChangedHandler(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
End Namespace
