' Data carriers that XmlSerializer turns into XML elements and back, grouped as requests
' (PredejVypraveniNaVypravnu, ZmenSpisZnak, StornoDokumentu, DejCiselnik) and the RESULT/ERROR_MSG
' replies that pair with the first three. None of the classes holds logic. Each property stores
' its value in a private field and then calls the class's own RaisePropertyChanged, so bound UI or
' listeners see every assignment. XmlElement Order values fix the element sequence on the wire.
' Anonymous XmlType means each class maps to an inline element definition in the target namespace
' rather than a named schema type.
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
    Partial Public Class PredejVypraveniNaVypravnu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every backing field starts as Nothing; while it stays Nothing, XmlSerializer leaves the
        ''' matching element out of the output instead of writing an empty one.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        ''' <summary>
        ''' Held as text even though the element is declared xs:integer, so the value is not bounded
        ''' by Int32 or Int64 limits.
        ''' </summary>
        Private vYPRAVENI_IDField As String
        
        Private vYPRAVNA_KODField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property USER_NAME() As String
            Get
                ' Returns the field exactly as stored, with no trimming or parsing, so the
                ' serialized text equals the last assigned value.
                Return Me.uSER_NAMEField
            End Get
            Set
                ' The field is written before the event is raised, so a handler that reads
                ' USER_NAME already sees the new value.
                Me.uSER_NAMEField = value
                ' There is no equality check: assigning the same value, or Nothing, still raises
                ' PropertyChanged.
                Me.RaisePropertyChanged("USER_NAME")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property EXT_APP_KOD() As String
            Get
                ' Order 1 places EXT_APP_KOD directly after USER_NAME. Once any member carries
                ' Order, XmlSerializer requires every serialized member of the type to carry one,
                ' so a new property must get the next number, here 5.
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
                ' DataType "integer" only affects how the string is treated as an xs:integer;
                ' nothing here parses it, so a non-numeric string is stored as given.
                Return Me.oDBORField
            End Get
            Set
                Me.oDBORField = value
                Me.RaisePropertyChanged("ODBOR")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=3)>  _
        Public Property VYPRAVENI_ID() As String
            Get
                ' Same integer-as-text handling as ODBOR: a value such as "123456789012345678901"
                ' passes through intact because no numeric conversion takes place.
                Return Me.vYPRAVENI_IDField
            End Get
            Set
                Me.vYPRAVENI_IDField = value
                Me.RaisePropertyChanged("VYPRAVENI_ID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="integer", Order:=4)>  _
        Public Property VYPRAVNA_KOD() As String
            Get
                ' VYPRAVNA_KOD is the last element (Order 4) of this request.
                Return Me.vYPRAVNA_KODField
            End Get
            Set
                ' Assigning here overwrites the code without affecting the other four fields; each
                ' property is independent.
                Me.vYPRAVNA_KODField = value
                Me.RaisePropertyChanged("VYPRAVNA_KOD")
            End Set
        End Property
        
        ''' <summary>
        ''' In VB, RaiseEvent with no subscribers does nothing, so RaisePropertyChanged needs no
        ''' Nothing check on this event.
        ''' </summary>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Protected so partial or derived declarations can raise the event; the string passed must
        ''' match the property name exactly, or bindings keyed on that name will not refresh.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class PredejVypraveniNaVypravnuResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' The reply's result element, kept as a string and declared xs:nonPositiveInteger.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                ' Under the declared schema type the value is zero or negative, for example "0" or
                ' "-3"; a string like "5" would not conform, yet this getter returns it unchanged.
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
                ' ERROR_MSG follows RESULT (Order 1) and is plain xs:string; when the field is
                ' Nothing the element is omitted from the output.
                Return Me.eRROR_MSGField
            End Get
            Set
                Me.eRROR_MSGField = value
                Me.RaisePropertyChanged("ERROR_MSG")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Raised synchronously on the thread doing the assignment, which during
            ' deserialization is the thread running XmlSerializer.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class ZmenSpisZnak
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' ZmenSpisZnak repeats the USER_NAME, EXT_APP_KOD and ODBOR triple at Orders 0 to 2, the
        ''' same prefix as the other requests except DejCiselnik.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private sPIS_IDField As String
        
        Private sPISOVY_ZNAKField As String
        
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
                ' SPIS_ID is integer-typed text like ODBOR, at Order 3.
                Return Me.sPIS_IDField
            End Get
            Set
                Me.sPIS_IDField = value
                Me.RaisePropertyChanged("SPIS_ID")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property SPISOVY_ZNAK() As String
            Get
                ' SPISOVY_ZNAK has no DataType, so it maps to plain xs:string and may contain any
                ' characters, unlike the integer-typed SPIS_ID before it.
                Return Me.sPISOVY_ZNAKField
            End Get
            Set
                Me.sPISOVY_ZNAKField = value
                ' Raised after the store, as in every setter, so handlers observe the final value.
                Me.RaisePropertyChanged("SPISOVY_ZNAK")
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
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class ZmenSpisZnakResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Same two-element reply shape as PredejVypraveniNaVypravnuResponse, declared as a
        ''' separate class so each element keeps its own anonymous type.
        ''' </summary>
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                Return Me.rESULTField
            End Get
            Set
                ' RESULT is not checked on set; range conformance rests entirely on whoever
                ' supplies the string.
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
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class StornoDokumentu
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' StornoDokumentu carries four elements, one fewer than the other requests, ending at
        ''' OBJEKT_ID with Order 3.
        ''' </summary>
        Private uSER_NAMEField As String
        
        Private eXT_APP_KODField As String
        
        Private oDBORField As String
        
        Private oBJEKT_IDField As String
        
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
        Public Property OBJEKT_ID() As String
            Get
                ' OBJEKT_ID is integer-typed text; no conversion happens here, so leading zeros or
                ' a minus sign are kept exactly as assigned.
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
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class StornoDokumentuResponse
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        Private rESULTField As String
        
        Private eRROR_MSGField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(DataType:="nonPositiveInteger", Order:=0)>  _
        Public Property RESULT() As String
            Get
                ' Reply to StornoDokumentu, with the same nonPositiveInteger declaration on RESULT
                ' as the other replies.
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
                ' Raising the event here lets a listener react as soon as the error text arrives
                ' during deserialization.
                Me.RaisePropertyChanged("ERROR_MSG")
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
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://www.vitasw.cz/NS/WS/SSL")>  _
    Partial Public Class DejCiselnik
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' DejCiselnik has neither USER_NAME nor ODBOR; EXT_APP_KOD is its first element (Order 0).
        ''' </summary>
        Private eXT_APP_KODField As String
        
        ''' <summary>
        ''' Typed as DejCiselnikCISELNIK rather than String, so XmlSerializer serializes it
        ''' according to that type's own mapping.
        ''' </summary>
        Private cISELNIKField As DejCiselnikCISELNIK
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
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
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property CISELNIK() As DejCiselnikCISELNIK
            Get
                ' Returns the stored value as is; if nothing was assigned and the type is a
                ' reference type, callers receive Nothing.
                Return Me.cISELNIKField
            End Get
            Set
                ' Only assignment to CISELNIK raises the event in this class; nothing here watches
                ' the assigned value itself.
                Me.cISELNIKField = value
                Me.RaisePropertyChanged("CISELNIK")
            End Set
        End Property
        
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' Each class raises its own event; no listeners or state are shared between these
            ' message types.
            RaiseEvent PropertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
        End Sub
    End Class
    
End Namespace
