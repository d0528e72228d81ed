' Defines the data carried to and from a SOAP service: a credential block, an outer header that
' holds it, the input and output payloads of an AppInfo call, and seven request messages that each
' pair a header with an operation's input. Each data class keeps its values in private fields
' behind properties. Each setter stores the value and then raises PropertyChanged, so listeners
' hear of every assignment. XmlElement Order values fix the sequence in which XmlSerializer writes
' the child elements. The request classes are WCF message contracts: the SoapHeaderBase field
' travels in the SOAP header and the Input field goes in a body wrapper element named by
' WrapperName. A SoapSubHeader can be set as the SubHeader of a SimpleSoapHeader, and that header
' can then be passed with an input object to any request constructor.
Option Strict On
Option Explicit On


Namespace AthenaSimpleConnector
    
    ''' <summary>
    ''' Holds the user name, domain, certificate, password and authentication-type strings that
    ''' SimpleSoapHeader nests as its SubHeader. They serialize as five child elements in Order 0 to
    ''' 4, and any member left as Nothing is omitted from the XML.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class SoapSubHeader
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Every field starts as Nothing and only the setters below write it. XmlSerializer also
        ''' goes through those setters when reading, but it does so on a new object that no handler
        ''' can be attached to yet.
        ''' </summary>
        Private userNameField As String
        
        Private domainField As String
        
        Private certificateField As String
        
        ''' <summary>
        ''' Held as an ordinary String and written into the XML as element text, like the other
        ''' members.
        ''' </summary>
        Private passwordField As String
        
        ''' <summary>
        ''' Typed as String, so the element text is copied as it stands, with no numeric parsing or
        ''' range check.
        ''' </summary>
        Private iD_AuthenticationTypeField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property UserName() As String
            Get
                Return Me.userNameField
            End Get
            Set
                ' Storing before raising the event means a handler that reads UserName back sees
                ' the new value.
                Me.userNameField = value
                ' There is no comparison with the old value, so assigning the same string again
                ' still raises PropertyChanged; listeners must tolerate repeated notifications.
                Me.RaisePropertyChanged("UserName")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Domain() As String
            Get
                Return Me.domainField
            End Get
            Set
                Me.domainField = value
                ' The literal must match the property name exactly; if the property is renamed
                ' without it, bound listeners receive a name that matches nothing and miss the
                ' change.
                Me.RaisePropertyChanged("Domain")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Certificate() As String
            Get
                Return Me.certificateField
            End Get
            Set
                Me.certificateField = value
                ' Certificate is a plain String here; the code does no decoding or validation of
                ' its content.
                Me.RaisePropertyChanged("Certificate")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property Password() As String
            Get
                Return Me.passwordField
            End Get
            Set
                Me.passwordField = value
                ' As with the other setters, the assignment comes before the event, so if a
                ' handler throws, the new password is already stored.
                Me.RaisePropertyChanged("Password")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ID_AuthenticationType() As String
            Get
                Return Me.iD_AuthenticationTypeField
            End Get
            Set
                Me.iD_AuthenticationTypeField = value
                Me.RaisePropertyChanged("ID_AuthenticationType")
            End Set
        End Property
        
        '''<remarks/>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Shared by all five setters: it builds PropertyChangedEventArgs from the given name and
        ''' calls the subscribers, or does nothing when there are none.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            ' PropertyChangedEvent is the hidden delegate field VB creates for the PropertyChanged
            ' event. Copying it to a local first means a handler removed on another thread between
            ' the test and the call cannot make the call run on Nothing.
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            ' Invoking a Nothing delegate would throw NullReferenceException, which this test
            ' prevents when nothing is subscribed.
            If (Not (propertyChanged) Is Nothing) Then
                ' Handlers run synchronously on the setter's thread, in subscription order, and an
                ' exception from one propagates out of the property setter.
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class AppInfo_Output
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        ''' <summary>
        ''' Carries twenty values read from XML in element Order 0 to 19. The Integer, Date and
        ''' Boolean members are value types, so an element absent from the XML leaves 0,
        ''' Date.MinValue or False. A reader cannot tell that default apart from a real value of the
        ''' same kind.
        ''' </summary>
        Private key_AplikaceField As String
        
        Private iD_Instance_AplikaceField As String
        
        Private key_AplikaceVerzeField As String
        
        Private displayName_AplikaceVerzeField As String
        
        ''' <summary>
        ''' Read as an xs:int; non-numeric text or a number outside the Int32 range makes
        ''' deserialization of the whole object fail instead of leaving a default.
        ''' </summary>
        Private iD_PoziceField As Integer
        
        Private displayName_PoziceField As String
        
        Private iD_UserField As Integer
        
        Private displayName_UserField As String
        
        Private iD_SpisovyUzel_PoziceField As Integer
        
        Private displayName_SpisovyUzel_PoziceField As String
        
        ''' <summary>
        ''' Filled from an xs:dateTime element; without that element TimeApp stays Date.MinValue,
        ''' which callers should treat as no value rather than a real time.
        ''' </summary>
        Private timeAppField As Date
        
        Private timeDBField As Date
        
        Private sET_PisemnostVecSablonaField As String
        
        Private sET_PisemnostCarovyKodField As String
        
        Private sET_PisemnostTypyPisField As String
        
        ''' <summary>
        ''' xs:boolean text may be true, false, 1 or 0; any other text fails deserialization, and a
        ''' missing element leaves False.
        ''' </summary>
        Private sET_UtajeniPisemnostField As Boolean
        
        ''' <summary>
        ''' Kept as raw element text with no conversion, so any caller that interprets it must also
        ''' allow for Nothing when the element was absent.
        ''' </summary>
        Private uLO_MaxVelikostSouboruField As String
        
        Private uLO_ZakazaneTypySouboruField As String
        
        Private uLO_ZakazaneZnakyVSouboruField As String
        
        ''' <summary>
        ''' Order 19 is the highest value here. Every member of the class carries an Order, because
        ''' once any member uses Order, XmlSerializer requires all of them to have one.
        ''' </summary>
        Private sET_TypPrilohyStrukturovaneField As String
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property Key_Aplikace() As String
            Get
                Return Me.key_AplikaceField
            End Get
            Set
                ' Every setter in this class follows the same store-then-notify order as in
                ' SoapSubHeader, so the notes there about repeated events and handler exceptions
                ' apply here too.
                Me.key_AplikaceField = value
                Me.RaisePropertyChanged("Key_Aplikace")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property ID_Instance_Aplikace() As String
            Get
                Return Me.iD_Instance_AplikaceField
            End Get
            Set
                Me.iD_Instance_AplikaceField = value
                Me.RaisePropertyChanged("ID_Instance_Aplikace")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property Key_AplikaceVerze() As String
            Get
                Return Me.key_AplikaceVerzeField
            End Get
            Set
                Me.key_AplikaceVerzeField = value
                Me.RaisePropertyChanged("Key_AplikaceVerze")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=3)>  _
        Public Property DisplayName_AplikaceVerze() As String
            Get
                Return Me.displayName_AplikaceVerzeField
            End Get
            Set
                Me.displayName_AplikaceVerzeField = value
                Me.RaisePropertyChanged("DisplayName_AplikaceVerze")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=4)>  _
        Public Property ID_Pozice() As Integer
            Get
                Return Me.iD_PoziceField
            End Get
            Set
                ' Assigning 0 still raises the event, and 0 is also what the property holds when
                ' the XML carried no ID_Pozice element.
                Me.iD_PoziceField = value
                Me.RaisePropertyChanged("ID_Pozice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=5)>  _
        Public Property DisplayName_Pozice() As String
            Get
                Return Me.displayName_PoziceField
            End Get
            Set
                Me.displayName_PoziceField = value
                Me.RaisePropertyChanged("DisplayName_Pozice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=6)>  _
        Public Property ID_User() As Integer
            Get
                Return Me.iD_UserField
            End Get
            Set
                Me.iD_UserField = value
                Me.RaisePropertyChanged("ID_User")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=7)>  _
        Public Property DisplayName_User() As String
            Get
                Return Me.displayName_UserField
            End Get
            Set
                Me.displayName_UserField = value
                Me.RaisePropertyChanged("DisplayName_User")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=8)>  _
        Public Property ID_SpisovyUzel_Pozice() As Integer
            Get
                Return Me.iD_SpisovyUzel_PoziceField
            End Get
            Set
                Me.iD_SpisovyUzel_PoziceField = value
                Me.RaisePropertyChanged("ID_SpisovyUzel_Pozice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=9)>  _
        Public Property DisplayName_SpisovyUzel_Pozice() As String
            Get
                Return Me.displayName_SpisovyUzel_PoziceField
            End Get
            Set
                Me.displayName_SpisovyUzel_PoziceField = value
                Me.RaisePropertyChanged("DisplayName_SpisovyUzel_Pozice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=10)>  _
        Public Property TimeApp() As Date
            Get
                Return Me.timeAppField
            End Get
            Set
                ' Date is a value type, so the field receives its own copy; changing the caller's
                ' variable afterwards does not alter TimeApp.
                Me.timeAppField = value
                Me.RaisePropertyChanged("TimeApp")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=11)>  _
        Public Property TimeDB() As Date
            Get
                Return Me.timeDBField
            End Get
            Set
                Me.timeDBField = value
                Me.RaisePropertyChanged("TimeDB")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=12)>  _
        Public Property SET_PisemnostVecSablona() As String
            Get
                Return Me.sET_PisemnostVecSablonaField
            End Get
            Set
                Me.sET_PisemnostVecSablonaField = value
                Me.RaisePropertyChanged("SET_PisemnostVecSablona")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=13)>  _
        Public Property SET_PisemnostCarovyKod() As String
            Get
                Return Me.sET_PisemnostCarovyKodField
            End Get
            Set
                Me.sET_PisemnostCarovyKodField = value
                Me.RaisePropertyChanged("SET_PisemnostCarovyKod")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=14)>  _
        Public Property SET_PisemnostTypyPis() As String
            Get
                Return Me.sET_PisemnostTypyPisField
            End Get
            Set
                Me.sET_PisemnostTypyPisField = value
                Me.RaisePropertyChanged("SET_PisemnostTypyPis")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=15)>  _
        Public Property SET_UtajeniPisemnost() As Boolean
            Get
                Return Me.sET_UtajeniPisemnostField
            End Get
            Set
                ' Setting False raises the event just as True does; there is no way to mark this
                ' value as unset.
                Me.sET_UtajeniPisemnostField = value
                Me.RaisePropertyChanged("SET_UtajeniPisemnost")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=16)>  _
        Public Property ULO_MaxVelikostSouboru() As String
            Get
                Return Me.uLO_MaxVelikostSouboruField
            End Get
            Set
                Me.uLO_MaxVelikostSouboruField = value
                Me.RaisePropertyChanged("ULO_MaxVelikostSouboru")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=17)>  _
        Public Property ULO_ZakazaneTypySouboru() As String
            Get
                Return Me.uLO_ZakazaneTypySouboruField
            End Get
            Set
                Me.uLO_ZakazaneTypySouboruField = value
                Me.RaisePropertyChanged("ULO_ZakazaneTypySouboru")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=18)>  _
        Public Property ULO_ZakazaneZnakyVSouboru() As String
            Get
                Return Me.uLO_ZakazaneZnakyVSouboruField
            End Get
            Set
                Me.uLO_ZakazaneZnakyVSouboruField = value
                Me.RaisePropertyChanged("ULO_ZakazaneZnakyVSouboru")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=19)>  _
        Public Property SET_TypPrilohyStrukturovane() As String
            Get
                Return Me.sET_TypPrilohyStrukturovaneField
            End Get
            Set
                Me.sET_TypPrilohyStrukturovaneField = value
                Me.RaisePropertyChanged("SET_TypPrilohyStrukturovane")
            End Set
        End Property
        
        '''<remarks/>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' Each class carries its own copy of this method because each declares its own
        ''' PropertyChanged event, and the hidden PropertyChangedEvent field behind that event is
        ''' private to the declaring class.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class AppInfo_Input
        Inherits Object
        Implements System.ComponentModel.INotifyPropertyChanged
        
        '''<remarks/>
        Public Event PropertyChanged As System.ComponentModel.PropertyChangedEventHandler Implements System.ComponentModel.INotifyPropertyChanged.PropertyChanged
        
        ''' <summary>
        ''' AppInfo_Input has no properties, so an instance serializes with no child elements; this
        ''' method follows the same pattern as in the two classes above.
        ''' </summary>
        Protected Sub RaisePropertyChanged(ByVal propertyName As String)
            Dim propertyChanged As System.ComponentModel.PropertyChangedEventHandler = Me.PropertyChangedEvent
            If (Not (propertyChanged) Is Nothing) Then
                propertyChanged(Me, New System.ComponentModel.PropertyChangedEventArgs(propertyName))
            End If
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
    Public Class SimpleSoapHeader
        Inherits SoapHeaderBase
        
        ''' <summary>
        ''' Element Order 0 to 2 places ID_Pozice, Key_Pozice and SubHeader after any members
        ''' XmlSerializer writes for the SoapHeaderBase base class, since base-class members come
        ''' first. The setters call RaisePropertyChanged from that base class, because this class
        ''' declares no event or notifier of its own.
        ''' </summary>
        Private iD_PoziceField As Integer
        
        Private key_PoziceField As String
        
        ''' <summary>
        ''' Holds a reference, not a copy: later edits to the assigned SoapSubHeader appear in this
        ''' header's XML, but they raise PropertyChanged on the SoapSubHeader, not here.
        ''' </summary>
        Private subHeaderField As SoapSubHeader
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=0)>  _
        Public Property ID_Pozice() As Integer
            Get
                Return Me.iD_PoziceField
            End Get
            Set
                ' Integer cannot be Nothing, so XmlSerializer writes ID_Pozice even while it still
                ' holds 0.
                Me.iD_PoziceField = value
                Me.RaisePropertyChanged("ID_Pozice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=1)>  _
        Public Property Key_Pozice() As String
            Get
                Return Me.key_PoziceField
            End Get
            Set
                Me.key_PoziceField = value
                ' Key_Pozice and ID_Pozice are independent fields; setting one does not update or
                ' clear the other.
                Me.RaisePropertyChanged("Key_Pozice")
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Order:=2)>  _
        Public Property SubHeader() As SoapSubHeader
            Get
                Return Me.subHeaderField
            End Get
            Set
                ' Assigning Nothing drops the SubHeader element from the serialized header
                ' altogether.
                Me.subHeaderField = value
                Me.RaisePropertyChanged("SubHeader")
            End Set
        End Property
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="AppInfo", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=true)>  _
    Public Class AppInfoRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
        Public SoapHeaderBase As SoapHeaderBase
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)>  _
        Public Input As AppInfo_Input
        
        '''<remarks/>
        Public Sub New()
            ' Leaves SoapHeaderBase and Input as Nothing; callers can fill the public fields
            ' afterwards instead of using the two-argument constructor.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As AppInfo_Input)
            ' MyBase.New runs Object's constructor. The two fields are then set straight from the
            ' arguments with no checks, so either may be Nothing.
            MyBase.New
            ' The parameter shares the field's name and hides it inside the constructor, so Me. is
            ' what selects the field; without it the parameter would be assigned to itself and the
            ' field would stay Nothing.
            Me.SoapHeaderBase = SoapHeaderBase
            ' Input is the only body member, at Order 0. Because IsWrapped is true, WCF writes it
            ' inside an AppInfo element in the given namespace, while the header field goes to the
            ' SOAP header block instead.
            Me.Input = Input
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Contact_Find_DataBox", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=true)>  _
    Public Class Contact_Find_DataBoxRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
        Public SoapHeaderBase As SoapHeaderBase
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)>  _
        Public Input As Contact_Find_DataBox_Input
        
        '''<remarks/>
        Public Sub New()
            ' Same layout as AppInfoRequest; only the wrapper name, Contact_Find_DataBox, and the
            ' Input type differ. The wrapper name must match the operation element the service
            ' expects.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Contact_Find_DataBox_Input)
            MyBase.New
            ' The field is typed as SoapHeaderBase, so an instance of any subclass, such as
            ' SimpleSoapHeader, can be passed here.
            Me.SoapHeaderBase = SoapHeaderBase
            ' Stored by reference, so any edits made to the input object after construction are
            ' what get serialized when the message is sent.
            Me.Input = Input
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Dokument_New_Pisemnost", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=true)>  _
    Public Class Dokument_New_PisemnostRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
        Public SoapHeaderBase As SoapHeaderBase
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)>  _
        Public Input As Dokument_New_Pisemnost_Input
        
        '''<remarks/>
        Public Sub New()
            ' Wrapped under Dokument_New_Pisemnost; construction does nothing beyond what
            ' AppInfoRequest's constructors do.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Dokument_New_Pisemnost_Input)
            MyBase.New
            ' Me. again selects the field over the same-named parameter.
            Me.SoapHeaderBase = SoapHeaderBase
            ' The input reference is kept as given; no default object is created when it is
            ' Nothing.
            Me.Input = Input
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_View", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=true)>  _
    Public Class Pisemnost_ViewRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
        Public SoapHeaderBase As SoapHeaderBase
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)>  _
        Public Input As Pisemnost_View_Input
        
        '''<remarks/>
        Public Sub New()
            ' Wrapped under Pisemnost_View; the parameterless form leaves both fields Nothing
            ' until they are set.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_View_Input)
            MyBase.New
            ' The header reference is shared with the caller, so later changes to that header
            ' object also reach this request.
            Me.SoapHeaderBase = SoapHeaderBase
            ' Input becomes the single Order 0 member inside the Pisemnost_View wrapper.
            Me.Input = Input
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_Edit_Zpracovat", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=true)>  _
    Public Class Pisemnost_Edit_ZpracovatRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
        Public SoapHeaderBase As SoapHeaderBase
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)>  _
        Public Input As Pisemnost_Edit_Zpracovat_Input
        
        '''<remarks/>
        Public Sub New()
            ' Wrapped under Pisemnost_Edit_Zpracovat, with the same header-plus-input shape as the
            ' other requests.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_Edit_Zpracovat_Input)
            MyBase.New
            ' Without Me., this line would assign the parameter to itself.
            Me.SoapHeaderBase = SoapHeaderBase
            Me.Input = Input
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_Filter_KeZpracovani", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=true)>  _
    Public Class Pisemnost_Filter_KeZpracovaniRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
        Public SoapHeaderBase As SoapHeaderBase
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)>  _
        Public Input As Pisemnost_Filter_KeZpracovani_Input
        
        '''<remarks/>
        Public Sub New()
            ' Wrapped under Pisemnost_Filter_KeZpracovani; Input is still the lone body member, at
            ' Order 0.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_Filter_KeZpracovani_Input)
            MyBase.New
            ' The header goes to the SOAP header block and never into the wrapper element.
            Me.SoapHeaderBase = SoapHeaderBase
            Me.Input = Input
        End Sub
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced),  _
     System.ServiceModel.MessageContractAttribute(WrapperName:="Pisemnost_Edit_Odmitnout", WrapperNamespace:="http://tempuri.org/AthenaSOAP/AthenaConnector", IsWrapped:=true)>  _
    Public Class Pisemnost_Edit_OdmitnoutRequest
        
        '''<remarks/>
        <System.ServiceModel.MessageHeaderAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector")>  _
        Public SoapHeaderBase As SoapHeaderBase
        
        '''<remarks/>
        <System.ServiceModel.MessageBodyMemberAttribute([Namespace]:="http://tempuri.org/AthenaSOAP/AthenaConnector", Order:=0)>  _
        Public Input As Pisemnost_Edit_Odmitnout_Input
        
        '''<remarks/>
        Public Sub New()
            ' Wrapped under Pisemnost_Edit_Odmitnout; header and input are set exactly as in the
            ' other request classes.
            MyBase.New
        End Sub
        
        '''<remarks/>
        Public Sub New(ByVal SoapHeaderBase As SoapHeaderBase, ByVal Input As Pisemnost_Edit_Odmitnout_Input)
            MyBase.New
            ' Passing Nothing here leaves the message with no SoapHeaderBase content; the
            ' constructor does not check for it.
            Me.SoapHeaderBase = SoapHeaderBase
            ' The input is stored unchanged; it is serialized only when the message is written.
            Me.Input = Input
        End Sub
    End Class
    
End Namespace
