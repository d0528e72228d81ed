' Calls one remote SOAP operation, GetXmlFile, and defines the XML-serializable request classes it
' sends. BasicService takes its endpoint from application settings. It serializes an Ares_dotazy
' whose Dotaz array holds dotaz items, then either returns the deserialized Ares_odpovedi or
' raises GetXmlFileCompleted. A private flag records whether default Windows credentials were
' chosen by the caller, so moving the endpoint away from a localhost test URL switches off
' credentials that the constructor turned on by itself.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace AresGetXmlBasic
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.3752.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="HttpSoapBasicBinding", [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/wsdl/basic.wsdl")>  _
    Public Class BasicService
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Completion delegate, created on the first async call and reused by every later one.
        ''' </summary>
        Private GetXmlFileOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only while default credentials were turned on by the constructor for a localhost
        ''' URL. Any explicit set through UseDefaultCredentials, or a non-local starting URL, makes
        ''' it True, and after that changing Url never alters credentials.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Public Sub New()
            MyBase.New
            Me.Url = Global.Syvafen.Fenix.Ares.My.MySettings.Default.Syvafen_Fenix_Ares_AresGetXmlBasic_BasicService
            ' Parses the configured URL, so a non-empty value that is not an absolute URI makes
            ' the constructor throw. Example: a URL on localhost port 8080 takes this branch, and
            ' one on port 80 does not.
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' Resets the flag after the line above, whose setter always marks it True, so this
                ' automatic choice can still be undone by the Url setter.
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                ' A remote starting URL counts as an explicit choice, so later Url changes leave
                ' UseDefaultCredentials as it is.
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        Public Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                ' All three must hold: the current URL is local, credentials were enabled
                ' automatically, and the new URL is not local. Example: moving from localhost:8080
                ' to a remote host switches default credentials off, while moving between two
                ' localhost ports keeps them.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes the base property directly so the explicit flag stays False.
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
                ' Any caller assignment, True or False, marks the choice as explicit.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        Public Event GetXmlFileCompleted As GetXmlFileCompletedEventHandler
        
        ''' <summary>
        ''' Document/literal with a bare parameter: the Ares_dotazy object itself becomes the SOAP
        ''' body element in the request namespace, and Ares_odpovedi is read back in the answer
        ''' namespace. The SOAP action is empty.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function GetXmlFile(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request_orrg/v_1.0.0")> ByVal Ares_dotazy As Ares_dotazy) As <System.Xml.Serialization.XmlElementAttribute("Ares_odpovedi", [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_answer_basic/v_1.0.3")> Ares_odpovedi
            ' Blocks until the response arrives; SOAP faults and transport errors surface as
            ' exceptions from Invoke.
            Dim results() As Object = Me.Invoke("GetXmlFile", New Object() {Ares_dotazy})
            Return CType(results(0),Ares_odpovedi)
        End Function
        
        Public Overloads Sub GetXmlFileAsync(ByVal Ares_dotazy As Ares_dotazy)
            Me.GetXmlFileAsync(Ares_dotazy, Nothing)
        End Sub
        
        Public Overloads Sub GetXmlFileAsync(ByVal Ares_dotazy As Ares_dotazy, ByVal userState As Object)
            If (Me.GetXmlFileOperationCompleted Is Nothing) Then
                Me.GetXmlFileOperationCompleted = AddressOf Me.OnGetXmlFileOperationCompleted
            End If
            ' Returns at once. The base class calls the delegate with InvokeCompletedEventArgs
            ' when the call ends, and userState travels with the call so handlers and CancelAsync
            ' can tell concurrent calls apart.
            Me.InvokeAsync("GetXmlFile", New Object() {Ares_dotazy}, Me.GetXmlFileOperationCompleted, userState)
        End Sub
        
        Private Sub OnGetXmlFileOperationCompleted(ByVal arg As Object)
            ' GetXmlFileCompletedEvent is the delegate Visual Basic declares behind the event. It
            ' is Nothing when no handler is attached, and the result is then dropped.
            If (Not (Me.GetXmlFileCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Error and Cancelled are passed through, so a handler must check them before
                ' reading the result.
                RaiseEvent GetXmlFileCompleted(Me, New GetXmlFileCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        ''' <summary>
        ''' Treats a URL as a local test server only for host localhost, in any letter case, on port
        ''' 1024 or higher.
        ''' </summary>
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Is compares references, so only Nothing or the String.Empty instance itself returns
            ' False here; anything else is parsed below.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' Throws UriFormatException for a relative or malformed string.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute(AnonymousType:=true, [Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request_orrg/v_1.0.0"),  _
     Microsoft.VisualBasic.ComClass(Ares_dotazy.ClassId, Ares_dotazy.InterfaceId, Ares_dotazy.EventsId)>  _
    Public Class Ares_dotazy
        
        ''' <summary>
        ''' Class, interface and events identifiers passed to ComClass for COM registration.
        ''' </summary>
        Public Const ClassId As String =  "555B7ED8-3C2B-486E-A0C3-20B39A32EC22"
        
        Public Const InterfaceId As String =  "441A737A-C9B0-4B15-BD5A-5C531F07E325"
        
        Public Const EventsId As String =  "436BCFA5-4834-4080-B110-6FB1C1E8DD55"
        
        Private dotazField() As dotaz
        
        Private dotaz_datum_casField As Date
        
        Private dotaz_pocetField As Integer
        
        Private dotaz_typField As ares_dotaz_typ
        
        Private vystup_formatField As vystup_format
        
        Private validation_XSLTField As String
        
        Private user_mailField As String
        
        Private answerNamespaceRequiredField As String
        
        Private idField As String
        
        Public Sub New()
            MyBase.New
            ' Starts at XML, the value named in DefaultValue below, so XmlSerializer omits the
            ' vystup_format attribute unless the caller changes it.
            Me.vystup_formatField = vystup_format.XML
        End Sub
        
        ''' <summary>
        ''' Each dotaz is written as a separate unqualified Dotaz element with no wrapper.
        ''' dotaz_pocet is not derived from this array and must be set on its own.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Dotaz", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Dotaz() As dotaz()
            Get
                Return Me.dotazField
            End Get
            Set
                Me.dotazField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Written on every request, even when left at the Date default, because it has no
        ''' DefaultValue or Specified companion.
        ''' </summary>
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dotaz_datum_cas() As Date
            Get
                Return Me.dotaz_datum_casField
            End Get
            Set
                Me.dotaz_datum_casField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dotaz_pocet() As Integer
            Get
                Return Me.dotaz_pocetField
            End Get
            Set
                Me.dotaz_pocetField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property dotaz_typ() As ares_dotaz_typ
            Get
                Return Me.dotaz_typField
            End Get
            Set
                Me.dotaz_typField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(),  _
         System.ComponentModel.DefaultValueAttribute(vystup_format.XML)>  _
        Public Property vystup_format() As vystup_format
            Get
                Return Me.vystup_formatField
            End Get
            Set
                Me.vystup_formatField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property validation_XSLT() As String
            Get
                Return Me.validation_XSLTField
            End Get
            Set
                Me.validation_XSLTField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute()>  _
        Public Property user_mail() As String
            Get
                Return Me.user_mailField
            End Get
            Set
                Me.user_mailField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlAttributeAttribute(DataType:="anyURI")>  _
        Public Property answerNamespaceRequired() As String
            Get
                Return Me.answerNamespaceRequiredField
            End Get
            Set
                Me.answerNamespaceRequiredField = value
            End Set
        End Property
        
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
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.3752.0"),  _
     System.SerializableAttribute(),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="http://wwwinfo.mfcr.cz/ares/xml_doc/schemas/ares/ares_request_orrg/v_1.0.0"),  _
     Microsoft.VisualBasic.ComClass(dotaz.ClassId, dotaz.InterfaceId, dotaz.EventsId)>  _
    Public Class dotaz
        
        Public Const ClassId As String =  "D368300A-DE64-4544-AFFD-4B0F9782FFED"
        
        Public Const InterfaceId As String =  "7B321899-9B52-4006-ADB5-9E6E9E222B7D"
        
        Public Const EventsId As String =  "1ADF4B28-224B-4DE5-A8BA-C0A583502735"
        
        Private pomocne_IDField As Integer
        
        Private itemsField() As Object
        
        Private itemsElementNameField() As ItemsChoiceType
        
        Private rozsahField As Short
        
        Private rozsahFieldSpecified As Boolean
        
        Private adr_puvField As Boolean
        
        Public Sub New()
            MyBase.New
            Me.adr_puvField = false
        End Sub
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Pomocne_ID() As Integer
            Get
                Return Me.pomocne_IDField
            End Get
            Set
                Me.pomocne_IDField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Choice list: each value is written under the name in ItemsElementName at the same index,
        ''' so both arrays need equal length. Each value must match its name's type: Boolean for
        ''' Aktivni, Date (date part only) for Datum_platnosti, String for ICO, and Integer for
        ''' ID_vety or Klic_ARES.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("Aktivni", GetType(Boolean), Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlElementAttribute("Datum_platnosti", GetType(Date), Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, DataType:="date"),  _
         System.Xml.Serialization.XmlElementAttribute("ICO", GetType(String), Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlElementAttribute("ID_vety", GetType(Integer), Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlElementAttribute("Klic_ARES", GetType(Integer), Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.Xml.Serialization.XmlChoiceIdentifierAttribute("ItemsElementName")>  _
        Public Property Items() As Object()
            Get
                Return Me.itemsField
            End Get
            Set
                Me.itemsField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Never serialized itself; it only names the Items entries, which is needed because
        ''' ID_vety and Klic_ARES both take Integer.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute("ItemsElementName"),  _
         System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property ItemsElementName() As ItemsChoiceType()
            Get
                Return Me.itemsElementNameField
            End Get
            Set
                Me.itemsElementNameField = value
            End Set
        End Property
        
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property Rozsah() As Short
            Get
                Return Me.rozsahField
            End Get
            Set
                Me.rozsahField = value
            End Set
        End Property
        
        ''' <summary>
        ''' Rozsah is serialized only while this is True, so setting Rozsah alone does not send it.
        ''' </summary>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property RozsahSpecified() As Boolean
            Get
                Return Me.rozsahFieldSpecified
            End Get
            Set
                Me.rozsahFieldSpecified = value
            End Set
        End Property
        
        ''' <summary>
        ''' Matches the constructor's False, so the element is written only when set to True.
        ''' </summary>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified),  _
         System.ComponentModel.DefaultValueAttribute(false)>  _
        Public Property Adr_puv() As Boolean
            Get
                Return Me.adr_puvField
            End Get
            Set
                Me.adr_puvField = value
            End Set
        End Property
    End Class
    
End Namespace
