' Holds three pairs of XML message bodies: NactiDoruceniPosta, HistorickySpis and ZmenSpisNazev
' are each matched by a class with the same name plus Response. Each request starts with
' USER_NAME, EXT_APP_KOD and ODBOR and then adds its own keys. Each response starts with RESULT
' and ERROR_MSG. XmlSerializer writes and reads these properties as child elements in their Order
' sequence. Every property setter stores the value in a private field and then raises
' PropertyChanged. Checking integer and date text is left to the serializer and the remote
' service, because no member here checks it.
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
    ''' AnonymousType:=true ties each class to an element's inline schema type, not to a named one,
    ''' so its XML name comes from the element that uses it. DebuggerStepThrough makes the debugger
    ''' step over these property bodies. Serializable allows runtime serialization in addition to
    ''' XML serialization.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/NS/WS/SSL")>  _
    Public Class NactiDoruceniPosta
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Backing field for USER_NAME. It is written only through the property, so every change
        ''' made through the public API raises PropertyChanged.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        ''' <summary>
        ''' Kept as String although the schema type is integer, so a value of any length fits
        ''' without overflow. Callers must supply integer text such as "12345", because nothing here
        ''' parses it.
        ''' </summary>
        Private vYPRAVENI_IDField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                Return Me.uSER_NAMEField
            End Get
            Set
                Me.uSER_NAMEField = value
                ' Raised after the store, so handlers that read USER_NAME see the new value. It
                ' fires even when the same value is assigned again.
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property ODBOR() As String
            Get
                Return Me.oDBORField
            End Get
            Set
                ' ODBOR has DataType integer but is stored as String. A value such as "7" passes
                ' through unchanged, and a non-numeric value is not rejected here.
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property VYPRAVENI_ID() As String
            Get
                Return Me.vYPRAVENI_IDField
            End Get
            Set
                Me.vYPRAVENI_IDField = value
                Me.RaisePropertyChanged("VYPRAVENI_ID")
            End Set
        End Property
        
        ''' <summary>
        ''' Public event for INotifyPropertyChanged. Binding code subscribes to it to learn which
        ''' property changed.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' RaiseEvent does nothing when no handler is attached, so objects used only for
            ' serialization pay no extra cost. The event argument carries the exact property name
            ' string passed by each setter.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/NS/WS/SSL")>  _
    Public Class NactiDoruceniPostaResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Maps to xs:nonPositiveInteger, whose valid text is zero or a negative integer, such as
        ''' "0" or "-3". It is stored as a string, so the caller must parse it to compare
        ''' numerically.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' Response-side counterpart of the request's VYPRAVENI_ID, also stored as integer text in
        ''' a String.
        ''' </summary>
        Private vYPRAVENI_IDField As String
        
        ''' <summary>
        ''' Serialized with DataType date, so only the calendar day is written and any time of day
        ''' is lost. Until set, it holds the default Date value.
        ''' </summary>
        Private dORUCENOField As Date
        
        ''' <summary>
        ''' Follows the XmlSerializer naming pattern: DORUCENO is written only when this flag is
        ''' True, and after reading it is True only if the element was present. When it is False,
        ''' DORUCENO should be treated as absent, not as a real default date.
        ''' </summary>
        Private dORUCENOFieldSpecified As Boolean
        
        ''' <summary>
        ''' Paired with VYSLEDEKSpecified, so this element can be left out of the XML entirely. Read
        ''' VYSLEDEK only when that flag is True.
        ''' </summary>
        Private vYSLEDEKField As NactiDoruceniPostaResponseVYSLEDEK
        
        Private vYSLEDEKFieldSpecified As Boolean
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=2)>  _
        Public Property VYPRAVENI_ID() As String
            Get
                Return Me.vYPRAVENI_IDField
            End Get
            Set
                Me.vYPRAVENI_IDField = value
                Me.RaisePropertyChanged("VYPRAVENI_ID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=3)>  _
        Public Property DORUCENO() As Date
            Get
                ' The getter returns the stored value whether or not the element arrived. Check
                ' DORUCENOSpecified first to tell a missing date from a real one.
                Return Me.dORUCENOField
            End Get
            Set
                ' Setting the date does not set DORUCENOSpecified. A caller building this object
                ' must set both, or the date will not be written.
                Me.dORUCENOField = value
                Me.RaisePropertyChanged("DORUCENO")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property DORUCENOSpecified() As Boolean
            Get
                Return Me.dORUCENOFieldSpecified
            End Get
            Set
                ' XmlIgnore keeps this flag out of the XML itself. It only controls whether
                ' DORUCENO is emitted, and after reading it records whether DORUCENO was present.
                Me.dORUCENOFieldSpecified = value
                Me.RaisePropertyChanged("DORUCENOSpecified")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property VYSLEDEK() As NactiDoruceniPostaResponseVYSLEDEK
            Get
                Return Me.vYSLEDEKField
            End Get
            Set
                ' As with DORUCENO, assigning VYSLEDEK leaves VYSLEDEKSpecified unchanged. Both
                ' must be set for the element to appear on write.
                Me.vYSLEDEKField = value
                Me.RaisePropertyChanged("VYSLEDEK")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property VYSLEDEKSpecified() As Boolean
            Get
                Return Me.vYSLEDEKFieldSpecified
            End Get
            Set
                ' This flag is False after reading when the response had no VYSLEDEK element. In
                ' that case VYSLEDEK keeps its default value, which must not be read as a real
                ' result.
                Me.vYSLEDEKFieldSpecified = value
                Me.RaisePropertyChanged("VYSLEDEKSpecified")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/NS/WS/SSL")>  _
    Public Class HistorickySpis
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        ''' <summary>
        ''' Same integer-as-string handling as ODBOR in the other request classes.
        ''' </summary>
        Private oDBORField As String
        
        ''' <summary>
        ''' CISLO and ROK have no DataType, so they are written as plain strings with no integer
        ''' format implied by the schema.
        ''' </summary>
        Private cISLOField As String
        
        Private rOKField As String
        
        ''' <summary>
        ''' Third identifying string. Like CISLO and ROK, it has no DataType and is passed through
        ''' as plain text.
        ''' </summary>
        Private cISLO_SPISUField As String
        
        ''' <summary>
        ''' Unlike DORUCENO, this Date has no Specified flag, so it is always written. If never
        ''' assigned, the default Date value is sent.
        ''' </summary>
        Private dAT_ZAHField As Date
        
        ''' <summary>
        ''' Free text, sent as element 7, the last child of the request.
        ''' </summary>
        Private vECField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property CISLO() As String
            Get
                Return Me.cISLOField
            End Get
            Set
                Me.cISLOField = value
                Me.RaisePropertyChanged("CISLO")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ROK() As String
            Get
                Return Me.rOKField
            End Get
            Set
                Me.rOKField = value
                Me.RaisePropertyChanged("ROK")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property CISLO_SPISU() As String
            Get
                Return Me.cISLO_SPISUField
            End Get
            Set
                Me.cISLO_SPISUField = value
                Me.RaisePropertyChanged("CISLO_SPISU")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="date", Order:=6)>  _
        Public Property DAT_ZAH() As Date
            Get
                Return Me.dAT_ZAHField
            End Get
            Set
                ' Only the date part is serialized because of DataType date. Two values that
                ' differ only by time of day produce the same XML.
                Me.dAT_ZAHField = value
                Me.RaisePropertyChanged("DAT_ZAH")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property VEC() As String
            Get
                Return Me.vECField
            End Get
            Set
                Me.vECField = value
                Me.RaisePropertyChanged("VEC")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/NS/WS/SSL")>  _
    Public Class HistorickySpisResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        ''' <summary>
        ''' Integer text in a String. It has the same declared type as ZmenSpisNazev.SPIS_ID, so a
        ''' value read here can be assigned there unchanged.
        ''' </summary>
        Private sPIS_IDField As String
        
        ''' <summary>
        ''' Second identifier returned in HistorickySpisResponse, also integer text. Callers must
        ''' parse it themselves if they need a number.
        ''' </summary>
        Private dOKUMENT_IDField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property DOKUMENT_ID() As String
            Get
                Return Me.dOKUMENT_IDField
            End Get
            Set
                Me.dOKUMENT_IDField = value
                ' Raised even when the new value equals the old one, so listeners may receive
                ' repeated notifications.
                Me.RaisePropertyChanged("DOKUMENT_ID")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/NS/WS/SSL")>  _
    Public Class ZmenSpisNazev
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        ''' <summary>
        ''' Declared as integer text like SpisResponse's SPIS_ID, so an identifier from
        ''' HistorickySpisResponse fits here without conversion.
        ''' </summary>
        Private sPIS_IDField As String
        
        ''' <summary>
        ''' New text for the VEC element. It is the last element, Order 4, in this request.
        ''' </summary>
        Private vECField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vendor.example/NS/WS/SSL")>  _
    Public Class ZmenSpisNazevResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' This response carries only RESULT and ERROR_MSG, so any outcome detail must come from
        ''' these two strings.
        ''' </summary>
        Private rESULTField As String
        
        ''' <summary>
        ''' Plain string with no DataType. It may be absent, in which case it reads back as Nothing.
        ''' </summary>
        Private eRROR_MSGField As String
        
        '''<remarks/>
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
        
        '''<remarks/>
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
        ''' Each class declares its own event and raiser, so handlers attached to one message object
        ''' are not shared with any other.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' The name string must match the property name exactly. Binding code that compares
            ' names, for example against "RESULT", will miss any change reported under a
            ' misspelled name.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
