' Defines the XML message bodies for web-service calls: four request classes built from USER_NAME,
' EXT_APP_KOD, ODBOR and object fields, and three response classes built around RESULT and
' ERROR_MSG. Every class has the same shape. Private backing fields sit behind public properties,
' and each setter stores the value and then raises PropertyChanged. XmlElement Order attributes
' fix the element sequence that XmlSerializer writes and reads. The caller fills a request and the
' serializer writes it out; when a reply is read, the serializer creates a new response object and
' assigns its public properties. No state is shared between classes or between instances.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace wsEobec4Fx
    
    ''' <summary>
    ''' AnonymousType:=true makes XmlSerializer map this class to an unnamed schema type in the
    ''' given namespace, so the name of the element that wraps it comes from the calling code rather
    ''' than from this class. DebuggerStepThrough makes the debugger skip over all of its accessors.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class VratDokumentZExtApp
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Holds the value only through USER_NAME, so any write made by going around the property
        ''' raises no change notice.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private oBJEKT_IDField As String
        
        ''' <summary>
        ''' Order values 0 to 3 fix the element sequence on the wire. Once any member carries Order,
        ''' XmlSerializer requires it on every serialized member, so a property added to this class
        ''' needs Order:=4 or serialization setup fails.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                ' The value is stored before the event is raised, so a handler that reads
                ' USER_NAME sees the new value.
                Me.uSER_NAMEField = value
                ' The setter does not compare old and new values, so assigning the same string
                ' twice raises PropertyChanged twice.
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
        ''' The schema type is integer but the value is held as a String. Nothing in this class
        ''' parses or range-checks it, so the caller must supply decimal text such as "42", and no
        ''' numeric overflow can occur here.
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
        ''' Same integer-as-text handling as ODBOR, at the last position, Order 3.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property OBJEKT_ID() As String
            Get
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' The INotifyPropertyChanged event. Every setter in this class raises it with the exact
        ''' property name, which binding code matches against the property.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' RaiseEvent does nothing when no handler is attached, so the setters also work on fresh
        ''' instances, such as those the deserializer builds before anyone has subscribed.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The reply counterpart with two elements. XmlSerializer fills it by calling the setters
    ''' below, so PropertyChanged fires for each element that is read, though a newly built instance
    ''' has no listeners yet.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class VratDokumentZExtAppResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' In the schema, nonPositiveInteger limits RESULT to zero or negative values such as "0"
        ''' or "-2". The String type here accepts any text, so callers comparing codes must parse it
        ''' themselves.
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
        ''' Has no DataType, so it maps to xs:string and any text, including an empty element, comes
        ''' through unchanged.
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The request with the most elements: seven, Order 0 to 6. The four shared elements are
    ''' followed by TYP_OBJEKTU, OBJEKT_ID and the two CILOVY_ fields, in that fixed sequence.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZmenDrziteleObjektu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        ''' <summary>
        ''' This is the only field in the file that is not a String, so XmlSerializer converts it
        ''' with the XML mapping of ZmenDrziteleObjektuTYP_OBJEKTU instead of copying text.
        ''' </summary>
        Private tYP_OBJEKTUField As ZmenDrziteleObjektuTYP_OBJEKTU
        
        Private oBJEKT_IDField As String
        
        Private cILOVY_USER_NAMEField As String
        
        Private cILOVY_ODBORField As String
        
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
        ''' Has no DataType, so the serializer relies on the mapping of the property's own type. At
        ''' Order 3 it comes after ODBOR and before OBJEKT_ID.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property TYP_OBJEKTU() As ZmenDrziteleObjektuTYP_OBJEKTU
            Get
                Return Me.tYP_OBJEKTUField
            End Get
            Set
                Me.tYP_OBJEKTUField = value
                Me.RaisePropertyChanged("TYP_OBJEKTU")
            End Set
        End Property
        
        ''' <summary>
        ''' Unlike OBJEKT_ID in the other request classes, this one has no DataType, so it is
        ''' written as plain string text.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property OBJEKT_ID() As String
            Get
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=5)>  _
        Public Property CILOVY_USER_NAME() As String
            Get
                Return Me.cILOVY_USER_NAMEField
            End Get
            Set
                Me.cILOVY_USER_NAMEField = value
                Me.RaisePropertyChanged("CILOVY_USER_NAME")
            End Set
        End Property
        
        ''' <summary>
        ''' The last element, Order 6. Like ODBOR, it is an integer in the schema but text here, for
        ''' example "7".
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=6)>  _
        Public Property CILOVY_ODBOR() As String
            Get
                Return Me.cILOVY_ODBORField
            End Get
            Set
                Me.cILOVY_ODBORField = value
                Me.RaisePropertyChanged("CILOVY_ODBOR")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The same two-element reply shape as VratDokumentZExtAppResponse: RESULT at Order 0 and
    ''' ERROR_MSG at Order 1.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZmenDrziteleObjektuResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' As in the other responses, the schema allows only zero or negative values, but no check
        ''' happens in this class.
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
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Carries the same four elements, in the same order and with the same DataType settings, as
    ''' VratDokumentZExtApp, so one set of values can fill either class.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZalozSpisNadDokumentem
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private oBJEKT_IDField As String
        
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
        ''' Integer in the schema, String here; the serializer writes the text as given.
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
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property OBJEKT_ID() As String
            Get
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' Extends the two-element reply with SPIS_ID and CISLO_SPISU at Order 2 and 3, so a reply that
    ''' carries only RESULT and ERROR_MSG leaves both of them Nothing.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class ZalozSpisNadDokumentemResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        Private sPIS_IDField As String
        
        Private cISLO_SPISUField As String
        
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
        ''' Has the same integer-as-text typing as VlozObjektDoSpisu.SPIS_ID, so the string read
        ''' here can be assigned there unchanged, with no conversion step.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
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
        ''' Has no DataType, so any characters, including separators such as "/", are kept exactly
        ''' as received.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CISLO_SPISU() As String
            Get
                Return Me.cISLO_SPISUField
            End Get
            Set
                Me.cISLO_SPISUField = value
                Me.RaisePropertyChanged("CISLO_SPISU")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    ''' <summary>
    ''' The first four elements match VratDokumentZExtApp, and SPIS_ID follows at Order 4. A new
    ''' member therefore has to take Order 5 to keep the sequence intact.
    ''' </summary>
    <System.SerializableAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Public Class VlozObjektDoSpisu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private oBJEKT_IDField As String
        
        Private sPIS_IDField As String
        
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
        
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property OBJEKT_ID() As String
            Get
                Return Me.oBJEKT_IDField
            End Get
            Set
                Me.oBJEKT_IDField = value
                Me.RaisePropertyChanged("OBJEKT_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' An integer in the schema, held as text. An empty string here would still be written as
        ''' an element, unlike Nothing, which XmlSerializer omits.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=4)>  _
        Public Property SPIS_ID() As String
            Get
                Return Me.sPIS_IDField
            End Get
            Set
                Me.sPIS_IDField = value
                Me.RaisePropertyChanged("SPIS_ID")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected, so a subclass can raise the notice for its own properties with the same
        ''' event.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
