' Implements a SOAP-over-HTTP client that sends an Ares_dotazy request document and returns the
' Ares_odpovedi answer. Callers can block on GetXmlFile, or call GetXmlFileAsync and receive
' completion through the GetXmlFileCompleted event. The endpoint is read from application settings
' at construction. Url and UseDefaultCredentials shadow the base properties so that a client aimed
' at localhost on a port of 1024 or above uses default credentials, and drops them when moved to
' another host unless the caller set them explicitly. Ares_dotazy is the request root, a
' COM-registered class whose values XmlSerializer writes as elements and attributes.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml
Imports System.Xml.Serialization

Namespace AresGetXmlStandard
    
    ''' <summary>
    ''' The binding name and namespace identify the SOAP binding being implemented; the actual
    ''' address always comes from Url.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="HttpSoapStandardBinding", [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/wsdl/standard.wsdl")>  _
    Public Class StandardService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' This is created on the first asynchronous call and reused for every later one.
        ''' </summary>
        Private GetXmlFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' This is True once credentials were chosen by a caller, or when the starting URL was not
        ''' local. The Url setter then leaves credentials alone.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            MyBase.New
            Me.Url = My.MySettings.Default.Syvafen_Fenix_Ares_AresGetXmlStandard_StandardService
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' Assigning through the shadowed property sets the explicit flag to True. The next
                ' line must run afterwards to mark this choice as automatic rather than the
                ' caller's.
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' For example, if the client starts at localhost port 8080 with automatic
                ' credentials and Url is then set to a remote host, default credentials are
                ' switched off. If the new URL is also local, or the caller set credentials,
                ' nothing changes.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' This writes to MyBase so the explicit flag stays False for this automatic
                    ' change.
                    MyBase.UseDefaultCredentials = false
                End If
                MyBase.Url = value
            End Set
        End Property
        
        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                ' From now on, changing Url never overrides this value.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event GetXmlFileCompleted As GetXmlFileCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function GetXmlFile(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request/v_1.0.1")> ByVal Ares_dotazy As Ares_dotazy)  _
                    As <System.Xml.Serialization.XmlElementAttribute("Ares_odpovedi", [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer/v_1.0.1")> Ares_odpovedi
            ' The name passed to Invoke must match this method's name. With bare, literal style
            ' the request argument is serialized as the whole SOAP body element.
            Dim results() As Object = Me.Invoke("GetXmlFile", New Object() {Ares_dotazy})
            ' The single return value arrives as the first element of the results array.
            Return CType(results(0),Ares_odpovedi)
        End Function
        
        '''<remarks/>
        Public Overloads Sub GetXmlFileAsync(ByVal Ares_dotazy As Ares_dotazy)
            Me.GetXmlFileAsync(Ares_dotazy, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub GetXmlFileAsync(ByVal Ares_dotazy As Ares_dotazy, ByVal userState As Object)
            If (Me.GetXmlFileOperationCompleted Is Nothing) Then
                Me.GetXmlFileOperationCompleted = AddressOf Me.OnGetXmlFileOperationCompleted
            End If
            ' The callback is run when the call finishes; it is marshalled back through the
            ' caller's synchronization context when one exists.
            Me.InvokeAsync("GetXmlFile", New Object() {Ares_dotazy}, Me.GetXmlFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXmlFileOperationCompleted(ByVal arg As Object)
            ' If no handler is attached, the completed result is silently discarded.
            If (Not (Me.GetXmlFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The raw results, error, cancelled flag and user state are passed on unchanged.
                ' Handlers get the typed response only through Result, which rethrows failures.
                RaiseEvent GetXmlFileCompleted(Me, New GetXmlFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' This cancels a pending asynchronous call that was started with the same userState
            ' object.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' A missing URL counts as not local, so credentials stay untouched.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' The Uri constructor throws UriFormatException for a relative or malformed URL, which
            ' makes the constructor or the Url setter fail.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request/v_1.0.1"),  _
     Microsoft.VisualBasic.ComClassAttribute("0A36B9F5-2879-4ec4-84E0-985DA59994B5", "37121DA5-855F-46fb-A011-20313A4FEA1E", "66E343C7-CACE-402c-A4A2-8097784EF540")>  _
    Public Class Ares_dotazy
        
        Public Const ClassId As String = "0A36B9F5-2879-4ec4-84E0-985DA59994B5"
        Public Const InterfaceId As String = "37121DA5-855F-46fb-A011-20313A4FEA1E"
        Public Const EventsId As String = "66E343C7-CACE-402c-A4A2-8097784EF540"
        
        ''' <summary>
        ''' Each item is written as a separate Dotaz element directly under the root; a Nothing
        ''' array writes no Dotaz elements at all.
        ''' </summary>
        Private dotazField() As dotaz
        
        ''' <summary>
        ''' This has no Specified flag, so it is always sent; if never set, Date's minimum value
        ''' goes out.
        ''' </summary>
        Private dotaz_datum_casField As Date
        
        ''' <summary>
        ''' This is always sent, as 0 if unset. The count is not derived from the Dotaz array and
        ''' must be kept in step with it by the caller.
        ''' </summary>
        Private dotaz_pocetField As Integer
        
        ''' <summary>
        ''' This enum attribute is always written, using the enum's default member when never
        ''' assigned.
        ''' </summary>
        Private dotaz_typField As ares_dotaz_typ
        
        Private vystup_formatField As vystup_format
        
        Private validation_XSLTField As String
        
        Private user_mailField As String
        
        Private answerNamespaceRequiredField As String
        
        Private idField As String
        
        Public Sub New()
            MyBase.New()
            ' Together with DefaultValue XML on the property, this means the attribute is sent
            ' only when a caller chooses another format.
            Me.vystup_formatField = Syvafen.Fenix.Ares.AresGetXmlStandard.vystup_format.XML
        End Sub
        
        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute("Dotaz")>  _
        Public Property Dotaz() As dotaz()
            Get
                Return Me.dotazField
            End Get
            Set
                Me.dotazField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dotaz_datum_cas() As Date
            Get
                Return Me.dotaz_datum_casField
            End Get
            Set
                Me.dotaz_datum_casField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dotaz_pocet() As Integer
            Get
                Return Me.dotaz_pocetField
            End Get
            Set
                Me.dotaz_pocetField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dotaz_typ() As ares_dotaz_typ
            Get
                Return Me.dotaz_typField
            End Get
            Set
                Me.dotaz_typField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(), _
         System.ComponentModel.DefaultValueAttribute(Syvafen.Fenix.Ares.AresGetXmlStandard.vystup_format.XML)>  _
        Public Property vystup_format() As vystup_format
            Get
                Return Me.vystup_formatField
            End Get
            Set
                Me.vystup_formatField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property validation_XSLT() As String
            Get
                Return Me.validation_XSLTField
            End Get
            Set
                Me.validation_XSLTField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property user_mail() As String
            Get
                ' A Nothing value means the attribute is left out of the request.
                Return Me.user_mailField
            End Get
            Set
                Me.user_mailField = value
            End Set
        End Property
        
        '''<remarks/>
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property answerNamespaceRequired() As String
            Get
                ' The anyURI data type is written as the plain string; no URI syntax is checked
                ' here.
                Return Me.answerNamespaceRequiredField
            End Get
            Set
                Me.answerNamespaceRequiredField = value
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
    
End Namespace
