' Calls the IsirPub001 SOAP service and maps its XML to plain classes. Each operation can be
' called two ways. The blocking methods send a request object (getIsirPub0012 or getIsirPub001) as
' the whole message body and cast the reply to an IsirPub001Data array. The async methods start
' the same call with InvokeAsync and raise a Completed event. That event carries a
' CompletedEventArgs object whose Result rethrows any failure before it returns data. The
' shadowing Url and UseDefaultCredentials properties share the useDefaultCredentialsSetExplicitly
' flag, so that default credentials switched on for a local endpoint are switched off again when
' the endpoint moves elsewhere. A separate completed-arguments class exposes two values from an
' isirWsCuzkData call.
Option Strict On
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsIsir2

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0")> _
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")> _
    Public Class getIsirWsCuzkDataCompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Raw results of the completed call. Slot 0 is read as isirWsCuzkData() and slot 1 as
        ''' isirWsCuzkStatus, so the results must be stored in exactly that order.
        ''' </summary>
        Private results() As Object

        ''' <summary>
        ''' Friend, so only code in this assembly creates these arguments. The exception, cancel
        ''' flag and user state go to the base class, which RaiseExceptionIfNecessary checks.
        ''' </summary>
        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As isirWsCuzkData()
            Get
                ' Throws before any result is read: InvalidOperationException if the call was
                ' cancelled, or TargetInvocationException wrapping the error if it failed. A
                ' failed call therefore never hands back a partly filled array.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),isirWsCuzkData())
            End Get
        End Property

        '''<remarks/>
        Public ReadOnly Property stav() As isirWsCuzkStatus
            Get
                Me.RaiseExceptionIfNecessary
                ' The second returned value comes from index 1, and reading it on a failed or
                ' cancelled call throws the same way as Result.
                Return CType(Me.results(1),isirWsCuzkStatus)
            End Get
        End Property
    End Class
End Namespace

Namespace WsIsir

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="IsirPub001SOAP11Binding", [Namespace]:="urn:IsirPub001/wsdl")>  _
    Public Class IsirPub001
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol

        ''' <summary>
        ''' Callback delegates are created on the first async call of each operation and reused for
        ''' every later call.
        ''' </summary>
        Private getIsirPub0012OperationCompleted As System.Threading.SendOrPostCallback

        Private getIsirPub001OperationCompleted As System.Threading.SendOrPostCallback

        ''' <summary>
        ''' True once the caller has chosen UseDefaultCredentials, and false when the constructor
        ''' switched them on only because the endpoint is local. The Url setter reads this flag to
        ''' decide whether to undo that automatic choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean

        '''<remarks/>
        Public Sub New()
            MyBase.New
            ' The endpoint comes from application settings and is assigned through the shadowing
            ' Url setter.
            Me.Url = Global.Syvafen.Fenix.IRE.Business.My.MySettings.Default.Syvafen_Fenix_IRE_Business_WsIsir_IsirPub001
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                ' This assignment goes through the shadowing setter, which sets the flag to True.
                ' The next line must run after it to mark the choice as automatic again.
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
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    MyBase.UseDefaultCredentials = false
                End If
                ' The new URL is stored only after the check, because the check reads the previous
                ' URL from MyBase.Url.
                MyBase.Url = value
            End Set
        End Property

        Public Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                ' Any caller assignment, even of the current value, marks the choice as explicit,
                ' so later Url changes leave it alone.
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property

        '''<remarks/>
        Public Event getIsirPub0012Completed As getIsirPub0012CompletedEventHandler

        '''<remarks/>
        Public Event getIsirPub001Completed As getIsirPub001CompletedEventHandler

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getIsirPub0012(<System.Xml.Serialization.XmlElementAttribute("getIsirPub0012", [Namespace]:="urn:IsirPub001/types")> ByVal getIsirPub00121 As getIsirPub0012) As <System.Xml.Serialization.XmlArrayAttribute("getIsirPub0012Response", [Namespace]:="urn:IsirPub001/types"), System.Xml.Serialization.XmlArrayItemAttribute("result", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> IsirPub001Data()
            ' Blocking SOAP call. Because of the Bare style the request object becomes the body
            ' element, and results(0) holds the deserialized array. SOAP faults and transport
            ' errors come out of Invoke as exceptions.
            Dim results() As Object = Me.Invoke("getIsirPub0012", New Object() {getIsirPub00121})
            Return CType(results(0),IsirPub001Data())
        End Function

        '''<remarks/>
        Public Overloads Sub getIsirPub0012Async(ByVal getIsirPub00121 As getIsirPub0012)
            ' The overload without a user state forwards Nothing, which the completed event then
            ' reports as UserState.
            Me.getIsirPub0012Async(getIsirPub00121, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub getIsirPub0012Async(ByVal getIsirPub00121 As getIsirPub0012, ByVal userState As Object)
            ' Creates the callback only once, so repeated calls share one delegate.
            If (Me.getIsirPub0012OperationCompleted Is Nothing) Then
                Me.getIsirPub0012OperationCompleted = AddressOf Me.OngetIsirPub0012OperationCompleted
            End If
            ' Returns at once. The reply arrives in OngetIsirPub0012OperationCompleted, and
            ' userState lets CancelAsync and event handlers tell pending calls apart.
            Me.InvokeAsync("getIsirPub0012", New Object() {getIsirPub00121}, Me.getIsirPub0012OperationCompleted, userState)
        End Sub

        Private Sub OngetIsirPub0012OperationCompleted(ByVal arg As Object)
            ' Tests the event's backing field, so nothing is built when no handler is attached. A
            ' reply that arrives with no handler is dropped, including its error.
            If (Not (Me.getIsirPub0012CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Wraps results, error, cancel flag and user state. An error surfaces only when a
                ' handler reads Result.
                RaiseEvent getIsirPub0012Completed(Me, New getIsirPub0012CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Public Function getIsirPub001(<System.Xml.Serialization.XmlElementAttribute("getIsirPub001", [Namespace]:="urn:IsirPub001/types")> ByVal getIsirPub0011 As getIsirPub001) As <System.Xml.Serialization.XmlArrayAttribute("getIsirPub001Response", [Namespace]:="urn:IsirPub001/types"), System.Xml.Serialization.XmlArrayItemAttribute("result", Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)> IsirPub001Data()
            ' Same flow as getIsirPub0012, but with the date-based request; results(0) is again
            ' cast to IsirPub001Data().
            Dim results() As Object = Me.Invoke("getIsirPub001", New Object() {getIsirPub0011})
            Return CType(results(0),IsirPub001Data())
        End Function

        '''<remarks/>
        Public Overloads Sub getIsirPub001Async(ByVal getIsirPub0011 As getIsirPub001)
            Me.getIsirPub001Async(getIsirPub0011, Nothing)
        End Sub

        '''<remarks/>
        Public Overloads Sub getIsirPub001Async(ByVal getIsirPub0011 As getIsirPub001, ByVal userState As Object)
            If (Me.getIsirPub001OperationCompleted Is Nothing) Then
                Me.getIsirPub001OperationCompleted = AddressOf Me.OngetIsirPub001OperationCompleted
            End If
            ' Uses its own cached callback, so completions of the two operations raise separate
            ' events.
            Me.InvokeAsync("getIsirPub001", New Object() {getIsirPub0011}, Me.getIsirPub001OperationCompleted, userState)
        End Sub

        Private Sub OngetIsirPub001OperationCompleted(ByVal arg As Object)
            ' As above, with no handler the reply and any error are discarded.
            If (Not (Me.getIsirPub001CompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getIsirPub001Completed(Me, New getIsirPub001CompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub

        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Cancels the pending call that was started with the same userState. Its completed
            ' event then reports Cancelled, and reading Result throws.
            MyBase.CancelAsync(userState)
        End Sub

        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing and the String.Empty instance count as not local, so the Uri constructor
            ' below never sees them.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed URL throws UriFormatException here, which also makes the
            ' constructor or the Url setter fail.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:IsirPub001/types"),  _
     System.Serializable()>  _
    Public Class getIsirPub0012

        ''' <summary>
        ''' Sent as an unqualified long_1 element; a Long, so it is always written and defaults to
        ''' 0.
        ''' </summary>
        Private long_1Field As Long

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property long_1() As Long
            Get
                Return Me.long_1Field
            End Get
            Set
                Me.long_1Field = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:IsirPub001/types"),  _
     System.Serializable()>  _
    Public Class getIsirPub001

        ''' <summary>
        ''' Nullable so that the request can carry no date. With IsNullable set, Nothing is written
        ''' as an element marked xsi:nil instead of being left out.
        ''' </summary>
        Private calendar_1Field As System.Nullable(Of Date)

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property Calendar_1 As System.Nullable(Of Date)
            Get
                Return Me.calendar_1Field
            End Get
            Set
                Me.calendar_1Field = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Xml", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Xml.Serialization.XmlTypeAttribute([Namespace]:="urn:IsirPub001/types"),  _
     System.Serializable()>  _
    Public Class IsirPub001Data

        ''' <summary>
        ''' Elements marked IsNullable accept nil from the service and read back as Nothing.
        ''' </summary>
        Private casField As System.Nullable(Of Date)

        ''' <summary>
        ''' A plain Long, so a missing id element reads as 0, not Nothing.
        ''' </summary>
        Private idField As Long

        Private idDokumentField As String

        Private poznamkaField As String

        Private spisZnackaField As String

        Private typField As String

        Private typTextField As String

        Private oddilField As String

        Private poradiVOddiluField As Integer

        ''' <summary>
        ''' Paired with poradiVOddilu by the serializer's Specified convention. It is set when the
        ''' element was present on read, and on write the element is sent only when it is True.
        ''' Without it, poradiVOddilu alone cannot tell 0 from absent.
        ''' </summary>
        Private poradiVOddiluFieldSpecified As Boolean

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property cas() As System.Nullable(Of Date)
            Get
                Return Me.casField
            End Get
            Set
                Me.casField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property id() As Long
            Get
                Return Me.idField
            End Get
            Set
                Me.idField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property idDokument() As String
            Get
                Return Me.idDokumentField
            End Get
            Set
                Me.idDokumentField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property poznamka() As String
            Get
                Return Me.poznamkaField
            End Get
            Set
                Me.poznamkaField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property spisZnacka() As String
            Get
                Return Me.spisZnackaField
            End Get
            Set
                Me.spisZnackaField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property typ() As String
            Get
                Return Me.typField
            End Get
            Set
                Me.typField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified, IsNullable:=true)>  _
        Public Property typText() As String
            Get
                Return Me.typTextField
            End Get
            Set
                Me.typTextField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property oddil() As String
            Get
                Return Me.oddilField
            End Get
            Set
                Me.oddilField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlElementAttribute(Form:=System.Xml.Schema.XmlSchemaForm.Unqualified)>  _
        Public Property poradiVOddilu() As Integer
            Get
                Return Me.poradiVOddiluField
            End Get
            Set
                Me.poradiVOddiluField = value
            End Set
        End Property

        '''<remarks/>
        <System.Xml.Serialization.XmlIgnoreAttribute()>  _
        Public Property poradiVOddiluSpecified() As Boolean
            Get
                Return Me.poradiVOddiluFieldSpecified
            End Get
            Set
                Me.poradiVOddiluFieldSpecified = value
            End Set
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getIsirPub0012CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        ''' <summary>
        ''' Slot 0 of the completed call's results, which Result reads back as IsirPub001Data().
        ''' </summary>
        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As IsirPub001Data()
            Get
                ' Cancelled or failed calls throw here, before the cast.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),IsirPub001Data())
            End Get
        End Property
    End Class

    '''<remarks/>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code")>  _
    Public Class getIsirPub001CompletedEventArgs
        Inherits System.ComponentModel.AsyncCompletedEventArgs

        Private results() As Object

        Friend Sub New(ByVal results() As Object, ByVal exception As System.Exception, ByVal cancelled As Boolean, ByVal userState As Object)
            MyBase.New(exception, cancelled, userState)
            Me.results = results
        End Sub

        '''<remarks/>
        Public ReadOnly Property Result() As IsirPub001Data()
            Get
                ' Same check as the other completed arguments, so handlers must read Result inside
                ' their own error handling.
                Me.RaiseExceptionIfNecessary
                Return CType(Me.results(0),IsirPub001Data())
            End Get
        End Property
    End Class
End Namespace
