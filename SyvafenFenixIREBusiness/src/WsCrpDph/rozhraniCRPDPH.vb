' SOAP client for the rozhraniCRPDPH service with two operations, getStatusNespolehlivyPlatce and
' getSeznamNespolehlivyPlatce. Each operation has a synchronous call through Invoke and an
' event-based call through InvokeAsync. The shadowed Url and UseDefaultCredentials properties
' cooperate through one flag, so that default credentials switched on automatically for a
' localhost endpoint are switched off again when the URL moves elsewhere, unless the caller set
' them explicitly.
Option Strict Off
Option Explicit On

Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WsCrpDph
    
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.8.4084.0"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="rozhraniCRPDPHSOAP", [Namespace]:="http://adis.mfcr.cz/rozhraniCRPDPH/")>  _
    Public Class rozhraniCRPDPH
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Created on the first asynchronous call and reused by later calls.
        ''' </summary>
        Private getStatusNespolehlivyPlatceOperationCompleted As System.Threading.SendOrPostCallback
        
        Private getSeznamNespolehlivyPlatceOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' True once a caller has chosen UseDefaultCredentials through the shadowed property. It
        ''' then stops the Url setter from changing that choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        '''<remarks/>
        Public Sub New()
            ' The endpoint comes from the project settings rather than from a constructor
            ' argument.
            MyBase.New
            Me.Url = Global.Syvafen.Fenix.IRE.Business.My.MySettings.Default.Syvafen_Fenix_IRE_Business_WsCrpDph_rozhraniCRPDPH
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                ' This must come after the line above: assigning UseDefaultCredentials through the
                ' shadowed setter sets the flag to True, and this line marks that automatic choice
                ' as not explicit.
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
                ' Switches default credentials off only when moving from a local endpoint to a
                ' non-local one without an explicit choice. For example, going from localhost:8080
                ' to a remote host turns them off, while going from one remote host to another
                ' leaves them unchanged.
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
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
                ' Any assignment, even of the current value, counts as an explicit choice.
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        '''<remarks/>
        Public Event getStatusNespolehlivyPlatceCompleted As getStatusNespolehlivyPlatceCompletedEventHandler
        
        '''<remarks/>
        Public Event getSeznamNespolehlivyPlatceCompleted As getSeznamNespolehlivyPlatceCompletedEventHandler
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://adis.mfcr.cz/rozhraniCRPDPH/getStatusNespolehlivyPlatce", RequestElementName:="StatusNespolehlivyPlatceRequest", RequestNamespace:="http://adis.mfcr.cz/rozhraniCRPDPH/", ResponseElementName:="StatusNespolehlivyPlatceResponse", ResponseNamespace:="http://adis.mfcr.cz/rozhraniCRPDPH/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getStatusNespolehlivyPlatce(<System.Xml.Serialization.XmlElementAttribute("dic")> ByVal dic() As String, <System.Xml.Serialization.XmlElementAttribute("statusPlatceDPH")> ByRef statusPlatceDPH() As InformaceOPlatciType) As <System.Xml.Serialization.XmlElementAttribute("status")> StatusType
            ' Invoke returns the response parts in order: index 0 is the status return value, and
            ' index 1 fills the ByRef statusPlatceDPH array. The whole dic array is sent as the
            ' single request argument.
            Dim results() As Object = Me.Invoke("getStatusNespolehlivyPlatce", New Object() {dic})
            statusPlatceDPH = CType(results(1),InformaceOPlatciType())
            Return CType(results(0),StatusType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getStatusNespolehlivyPlatceAsync(ByVal dic() As String)
            Me.getStatusNespolehlivyPlatceAsync(dic, Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getStatusNespolehlivyPlatceAsync(ByVal dic() As String, ByVal userState As Object)
            ' Creating the delegate lazily means every asynchronous call shares one callback
            ' instance.
            If (Me.getStatusNespolehlivyPlatceOperationCompleted Is Nothing) Then
                Me.getStatusNespolehlivyPlatceOperationCompleted = AddressOf Me.OngetStatusNespolehlivyPlatceOperationCompleted
            End If
            Me.InvokeAsync("getStatusNespolehlivyPlatce", New Object() {dic}, Me.getStatusNespolehlivyPlatceOperationCompleted, userState)
        End Sub
        
        Private Sub OngetStatusNespolehlivyPlatceOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the result is dropped without building event arguments.
            ' The check reads the hidden backing field that VB creates for the event.
            If (Not (Me.getStatusNespolehlivyPlatceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getStatusNespolehlivyPlatceCompleted(Me, New getStatusNespolehlivyPlatceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("http://adis.mfcr.cz/rozhraniCRPDPH/getSeznamNespolehlivyPlatce", RequestElementName:="SeznamNespolehlivyPlatceRequest", RequestNamespace:="http://adis.mfcr.cz/rozhraniCRPDPH/", ResponseElementName:="SeznamNespolehlivyPlatceResponse", ResponseNamespace:="http://adis.mfcr.cz/rozhraniCRPDPH/", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Wrapped)>  _
        Public Function getSeznamNespolehlivyPlatce(<System.Xml.Serialization.XmlElementAttribute("statusPlatceDPH")> ByRef statusPlatceDPH() As InformaceOPlatciType) As <System.Xml.Serialization.XmlElementAttribute("status")> StatusType
            ' New Object(-1) {} is a zero-length array: this operation sends no request arguments.
            Dim results() As Object = Me.Invoke("getSeznamNespolehlivyPlatce", New Object(-1) {})
            statusPlatceDPH = CType(results(1),InformaceOPlatciType())
            Return CType(results(0),StatusType)
        End Function
        
        '''<remarks/>
        Public Overloads Sub getSeznamNespolehlivyPlatceAsync()
            Me.getSeznamNespolehlivyPlatceAsync(Nothing)
        End Sub
        
        '''<remarks/>
        Public Overloads Sub getSeznamNespolehlivyPlatceAsync(ByVal userState As Object)
            If (Me.getSeznamNespolehlivyPlatceOperationCompleted Is Nothing) Then
                Me.getSeznamNespolehlivyPlatceOperationCompleted = AddressOf Me.OngetSeznamNespolehlivyPlatceOperationCompleted
            End If
            Me.InvokeAsync("getSeznamNespolehlivyPlatce", New Object(-1) {}, Me.getSeznamNespolehlivyPlatceOperationCompleted, userState)
        End Sub
        
        Private Sub OngetSeznamNespolehlivyPlatceOperationCompleted(ByVal arg As Object)
            If (Not (Me.getSeznamNespolehlivyPlatceCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent getSeznamNespolehlivyPlatceCompleted(Me, New getSeznamNespolehlivyPlatceCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        '''<remarks/>
        Public Shadows Sub CancelAsync(ByVal userState As Object)
            ' Forwards to the base class, which cancels the pending asynchronous call started with
            ' the same userState.
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing or an empty string returns False before a Uri is built, since constructing a
            ' Uri from them would throw.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            Dim wsUri As System.Uri = New System.Uri(url)
            ' Only localhost (case-insensitive) with a port of 1024 or higher counts as local. For
            ' example, localhost:8080 returns True, while localhost on port 80 returns False.
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
