' Wraps a document-literal SOAP service in a client proxy. Each remote operation has a blocking
' method that hands one request object to Invoke and casts the first result. Each also has a pair
' of Async overloads that call InvokeAsync with a callback delegate, created on first use, which
' turns the InvokeCompletedEventArgs into typed event args and raises the matching Completed
' event. The constructor takes the endpoint from application settings. The shadowed Url and
' UseDefaultCredentials properties share a flag, so default credentials switched on automatically
' for a localhost endpoint are switched off again when Url moves elsewhere, unless the caller set
' them.
Imports System
Imports System.ComponentModel
Imports System.Diagnostics
Imports System.Web.Services
Imports System.Web.Services.Protocols
Imports System.Xml.Serialization

Namespace WseObec
    
    ''' <summary>
    ''' Inherits SoapHttpClientProtocol, so Invoke and InvokeAsync serialize parameters and results
    ''' according to the XML and SOAP attributes on the calling method. The binding attribute gives
    ''' the XML namespace used by every message element below.
    ''' </summary>
    <System.CodeDom.Compiler.GeneratedCodeAttribute("System.Web.Services", "4.0.30319.1"),  _
     System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.ComponentModel.DesignerCategoryAttribute("code"),  _
     System.Web.Services.WebServiceBindingAttribute(Name:="eobec4aisSynBinding", [Namespace]:="http://nsess.public.cz/erms/v_01_01")>  _
    Friend Class eobec4aisSynBinding
        Inherits System.Web.Services.Protocols.SoapHttpClientProtocol
        
        ''' <summary>
        ''' Each operation has one callback field like this. It is filled on the first async call of
        ''' that operation and reused afterwards, so repeated calls don't allocate new delegates.
        ''' </summary>
        Private SpisZalozeniOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DokumentZalozeniOperationCompleted As System.Threading.SendOrPostCallback
        
        Private DokumentPostoupeniZadostOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ProfilDokumentuZadostOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ProfilSpisuZadostOperationCompleted As System.Threading.SendOrPostCallback
        
        Private SouborZadostOperationCompleted As System.Threading.SendOrPostCallback
        
        Private WsTestOperationCompleted As System.Threading.SendOrPostCallback
        
        Private ermsAsynOperationCompleted As System.Threading.SendOrPostCallback
        
        ''' <summary>
        ''' False only when the constructor itself enabled default credentials for a local endpoint.
        ''' Any assignment through the shadowed UseDefaultCredentials property sets it to True,
        ''' which stops the Url setter from overriding that choice.
        ''' </summary>
        Private useDefaultCredentialsSetExplicitly As Boolean
        
        Friend Sub New()
            MyBase.New
            ' Goes through the shadowed Url setter below, so the credential reset check runs here
            ' too.
            Me.Url = Global.Syvafen.Fenix.SSL.eObec.My.MySettings.Default.Syvafen_Fenix_SSLwrapper_WseObec_eobec4ais
            If (Me.IsLocalFileSystemWebService(Me.Url) = true) Then
                Me.UseDefaultCredentials = true
                Me.useDefaultCredentialsSetExplicitly = false
            Else
                Me.useDefaultCredentialsSetExplicitly = true
            End If
        End Sub
        
        ''' <summary>
        ''' Shadows the base Url so that moving from a local to a non-local endpoint can undo the
        ''' constructor's automatic credentials.
        ''' </summary>
        Friend Shadows Property Url() As String
            Get
                Return MyBase.Url
            End Get
            Set
                If (((Me.IsLocalFileSystemWebService(MyBase.Url) = true)  _
                            AndAlso (Me.useDefaultCredentialsSetExplicitly = false))  _
                            AndAlso (Me.IsLocalFileSystemWebService(value) = false)) Then
                    ' Writes to MyBase directly, so the flag stays False and a later move back and
                    ' away behaves the same way.
                    MyBase.UseDefaultCredentials = false
                End If
                ' The check above reads MyBase.Url before this assignment, because it needs the
                ' previous endpoint.
                MyBase.Url = value
            End Set
        End Property
        
        ''' <summary>
        ''' Any assignment, including the constructor's own, marks the value as explicit. That is
        ''' why the constructor clears the flag afterwards.
        ''' </summary>
        Friend Shadows Property UseDefaultCredentials() As Boolean
            Get
                Return MyBase.UseDefaultCredentials
            End Get
            Set
                MyBase.UseDefaultCredentials = value
                Me.useDefaultCredentialsSetExplicitly = true
            End Set
        End Property
        
        ''' <summary>
        ''' The Completed events are raised from the operation callbacks, and only when at least one
        ''' handler is attached.
        ''' </summary>
        Friend Event SpisZalozeniCompleted As SpisZalozeniCompletedEventHandler
        
        Friend Event DokumentZalozeniCompleted As DokumentZalozeniCompletedEventHandler
        
        Friend Event DokumentPostoupeniZadostCompleted As DokumentPostoupeniZadostCompletedEventHandler
        
        Friend Event ProfilDokumentuZadostCompleted As ProfilDokumentuZadostCompletedEventHandler
        
        Friend Event ProfilSpisuZadostCompleted As ProfilSpisuZadostCompletedEventHandler
        
        Friend Event SouborZadostCompleted As SouborZadostCompletedEventHandler
        
        Friend Event WsTestCompleted As WsTestCompletedEventHandler
        
        Friend Event ermsAsynCompleted As ermsAsynCompletedEventHandler
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Function SpisZalozeni(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal SpisZalozeniRequest As SpisZalozeniRequest) As <System.Xml.Serialization.XmlElementAttribute("SpisZalozeniResponse", [Namespace]:="http://nsess.public.cz/erms/v_01_01")> SpisZalozeniResponse
            ' Invoke finds this method's SOAP and XML attributes by the name passed, so the string
            ' must match the method name. The returned array holds the deserialized return value
            ' at index 0.
            Dim results() As Object = Me.Invoke("SpisZalozeni", New Object() {SpisZalozeniRequest})
            Return CType(results(0),SpisZalozeniResponse)
        End Function
        
        ''' <summary>
        ''' Passes Nothing as userState, so the completion event args carry no caller state.
        ''' </summary>
        Friend Overloads Sub SpisZalozeniAsync(ByVal SpisZalozeniRequest As SpisZalozeniRequest)
            Me.SpisZalozeniAsync(SpisZalozeniRequest, Nothing)
        End Sub
        
        Friend Overloads Sub SpisZalozeniAsync(ByVal SpisZalozeniRequest As SpisZalozeniRequest, ByVal userState As Object)
            ' Creates the delegate lazily. Later calls reuse the stored instance.
            If (Me.SpisZalozeniOperationCompleted Is Nothing) Then
                Me.SpisZalozeniOperationCompleted = AddressOf Me.OnSpisZalozeniOperationCompleted
            End If
            ' userState comes back in the completion event args. It is also the key that
            ' CancelAsync uses to find this pending call.
            Me.InvokeAsync("SpisZalozeni", New Object() {SpisZalozeniRequest}, Me.SpisZalozeniOperationCompleted, userState)
        End Sub
        
        Private Sub OnSpisZalozeniOperationCompleted(ByVal arg As Object)
            ' When no handler is attached, the completion is dropped, including any Error the call
            ' produced.
            If (Not (Me.SpisZalozeniCompletedEvent) Is Nothing) Then
                ' InvokeAsync passes its completion data as Object, so it is cast back to read
                ' Results, Error, Cancelled and UserState.
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' The whole Results array is handed to the typed event args, which expose the
                ' deserialized response to handlers.
                RaiseEvent SpisZalozeniCompleted(Me, New SpisZalozeniCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Function DokumentZalozeni(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal DokumentZalozeniRequest As DokumentZalozeniRequest) As <System.Xml.Serialization.XmlElementAttribute("DokumentZalozeniResponse", [Namespace]:="http://nsess.public.cz/erms/v_01_01")> DokumentZalozeniResponse
            ' Same pattern as SpisZalozeni: the request is serialized as the body, and element 0
            ' of the results is the deserialized response.
            Dim results() As Object = Me.Invoke("DokumentZalozeni", New Object() {DokumentZalozeniRequest})
            Return CType(results(0),DokumentZalozeniResponse)
        End Function
        
        Friend Overloads Sub DokumentZalozeniAsync(ByVal DokumentZalozeniRequest As DokumentZalozeniRequest)
            Me.DokumentZalozeniAsync(DokumentZalozeniRequest, Nothing)
        End Sub
        
        Friend Overloads Sub DokumentZalozeniAsync(ByVal DokumentZalozeniRequest As DokumentZalozeniRequest, ByVal userState As Object)
            ' Lazily creates the callback, as in the other operations, and reuses it afterwards.
            If (Me.DokumentZalozeniOperationCompleted Is Nothing) Then
                Me.DokumentZalozeniOperationCompleted = AddressOf Me.OnDokumentZalozeniOperationCompleted
            End If
            Me.InvokeAsync("DokumentZalozeni", New Object() {DokumentZalozeniRequest}, Me.DokumentZalozeniOperationCompleted, userState)
        End Sub
        
        Private Sub OnDokumentZalozeniOperationCompleted(ByVal arg As Object)
            ' Nothing is raised without a handler, so errors from unobserved calls go unseen.
            If (Not (Me.DokumentZalozeniCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DokumentZalozeniCompleted(Me, New DokumentZalozeniCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Sub DokumentPostoupeniZadost(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByRef DokumentPostoupeniZadostResponse As DokumentPostoupeniZadostResponse)
            Dim results() As Object = Me.Invoke("DokumentPostoupeniZadost", New Object() {DokumentPostoupeniZadostResponse})
            DokumentPostoupeniZadostResponse = CType(results(0),DokumentPostoupeniZadostResponse)
        End Sub
        
        ''' <summary>
        ''' This overload takes the object ByVal, so the reply reaches the caller only through
        ''' DokumentPostoupeniZadostCompleted.
        ''' </summary>
        Friend Overloads Sub DokumentPostoupeniZadostAsync(ByVal DokumentPostoupeniZadostResponse As DokumentPostoupeniZadostResponse)
            Me.DokumentPostoupeniZadostAsync(DokumentPostoupeniZadostResponse, Nothing)
        End Sub
        
        Friend Overloads Sub DokumentPostoupeniZadostAsync(ByVal DokumentPostoupeniZadostResponse As DokumentPostoupeniZadostResponse, ByVal userState As Object)
            If (Me.DokumentPostoupeniZadostOperationCompleted Is Nothing) Then
                Me.DokumentPostoupeniZadostOperationCompleted = AddressOf Me.OnDokumentPostoupeniZadostOperationCompleted
            End If
            Me.InvokeAsync("DokumentPostoupeniZadost", New Object() {DokumentPostoupeniZadostResponse}, Me.DokumentPostoupeniZadostOperationCompleted, userState)
        End Sub
        
        Private Sub OnDokumentPostoupeniZadostOperationCompleted(ByVal arg As Object)
            ' The event args built below carry Results, so handlers read the reply there.
            If (Not (Me.DokumentPostoupeniZadostCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent DokumentPostoupeniZadostCompleted(Me, New DokumentPostoupeniZadostCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Sub ProfilDokumentuZadost(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal ProfilDokumentuZadostRequest As ProfilDokumentuZadostRequest)
            ' The results array is discarded, so callers learn only whether Invoke threw.
            Me.Invoke("ProfilDokumentuZadost", New Object() {ProfilDokumentuZadostRequest})
        End Sub
        
        Friend Overloads Sub ProfilDokumentuZadostAsync(ByVal ProfilDokumentuZadostRequest As ProfilDokumentuZadostRequest)
            Me.ProfilDokumentuZadostAsync(ProfilDokumentuZadostRequest, Nothing)
        End Sub
        
        Friend Overloads Sub ProfilDokumentuZadostAsync(ByVal ProfilDokumentuZadostRequest As ProfilDokumentuZadostRequest, ByVal userState As Object)
            If (Me.ProfilDokumentuZadostOperationCompleted Is Nothing) Then
                Me.ProfilDokumentuZadostOperationCompleted = AddressOf Me.OnProfilDokumentuZadostOperationCompleted
            End If
            Me.InvokeAsync("ProfilDokumentuZadost", New Object() {ProfilDokumentuZadostRequest}, Me.ProfilDokumentuZadostOperationCompleted, userState)
        End Sub
        
        Private Sub OnProfilDokumentuZadostOperationCompleted(ByVal arg As Object)
            If (Not (Me.ProfilDokumentuZadostCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs is used because this operation has no return value
                ' to expose.
                RaiseEvent ProfilDokumentuZadostCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Sub ProfilSpisuZadost(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal ProfilSpisuZadostRequest As ProfilSpisuZadostRequest)
            ' As with ProfilDokumentuZadost, no result is returned, so success means only that no
            ' exception was thrown.
            Me.Invoke("ProfilSpisuZadost", New Object() {ProfilSpisuZadostRequest})
        End Sub
        
        Friend Overloads Sub ProfilSpisuZadostAsync(ByVal ProfilSpisuZadostRequest As ProfilSpisuZadostRequest)
            Me.ProfilSpisuZadostAsync(ProfilSpisuZadostRequest, Nothing)
        End Sub
        
        Friend Overloads Sub ProfilSpisuZadostAsync(ByVal ProfilSpisuZadostRequest As ProfilSpisuZadostRequest, ByVal userState As Object)
            If (Me.ProfilSpisuZadostOperationCompleted Is Nothing) Then
                Me.ProfilSpisuZadostOperationCompleted = AddressOf Me.OnProfilSpisuZadostOperationCompleted
            End If
            Me.InvokeAsync("ProfilSpisuZadost", New Object() {ProfilSpisuZadostRequest}, Me.ProfilSpisuZadostOperationCompleted, userState)
        End Sub
        
        Private Sub OnProfilSpisuZadostOperationCompleted(ByVal arg As Object)
            If (Not (Me.ProfilSpisuZadostCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' There is no response payload, so plain AsyncCompletedEventArgs carry only Error,
                ' Cancelled and UserState.
                RaiseEvent ProfilSpisuZadostCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Function SouborZadost(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal SouborZadostRequest As SouborZadostRequest) As <System.Xml.Serialization.XmlElementAttribute("SouborZadostResponse", [Namespace]:="http://nsess.public.cz/erms/v_01_01")> SouborZadostResponse
            ' results(0) is cast to SouborZadostResponse. The cast requires the reply element to
            ' have been deserialized as that type.
            Dim results() As Object = Me.Invoke("SouborZadost", New Object() {SouborZadostRequest})
            Return CType(results(0),SouborZadostResponse)
        End Function
        
        Friend Overloads Sub SouborZadostAsync(ByVal SouborZadostRequest As SouborZadostRequest)
            Me.SouborZadostAsync(SouborZadostRequest, Nothing)
        End Sub
        
        Friend Overloads Sub SouborZadostAsync(ByVal SouborZadostRequest As SouborZadostRequest, ByVal userState As Object)
            If (Me.SouborZadostOperationCompleted Is Nothing) Then
                Me.SouborZadostOperationCompleted = AddressOf Me.OnSouborZadostOperationCompleted
            End If
            Me.InvokeAsync("SouborZadost", New Object() {SouborZadostRequest}, Me.SouborZadostOperationCompleted, userState)
        End Sub
        
        Private Sub OnSouborZadostOperationCompleted(ByVal arg As Object)
            If (Not (Me.SouborZadostCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent SouborZadostCompleted(Me, New SouborZadostCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' The SOAP action is urn:#NewOperation, not the empty action used by the operations above.
        ''' The ermsAsyn operation uses the same action.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:#NewOperation", Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Function WsTest(<System.Xml.Serialization.XmlElementAttribute([Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal WsTestRequest As WsTestRequest) As <System.Xml.Serialization.XmlElementAttribute("WsTestResponse", [Namespace]:="http://nsess.public.cz/erms/v_01_01")> WsTestResponse
            ' Returns the deserialized WsTestResponse taken from element 0 of the results.
            Dim results() As Object = Me.Invoke("WsTest", New Object() {WsTestRequest})
            Return CType(results(0),WsTestResponse)
        End Function
        
        Friend Overloads Sub WsTestAsync(ByVal WsTestRequest As WsTestRequest)
            Me.WsTestAsync(WsTestRequest, Nothing)
        End Sub
        
        Friend Overloads Sub WsTestAsync(ByVal WsTestRequest As WsTestRequest, ByVal userState As Object)
            If (Me.WsTestOperationCompleted Is Nothing) Then
                Me.WsTestOperationCompleted = AddressOf Me.OnWsTestOperationCompleted
            End If
            Me.InvokeAsync("WsTest", New Object() {WsTestRequest}, Me.WsTestOperationCompleted, userState)
        End Sub
        
        Private Sub OnWsTestOperationCompleted(ByVal arg As Object)
            ' WsTestCompleted is raised only when a handler is attached. The event args wrap the
            ' Results array.
            If (Not (Me.WsTestCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                RaiseEvent WsTestCompleted(Me, New WsTestCompletedEventArgs(invokeArgs.Results, invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' OneWay is True, so Invoke doesn't wait for a SOAP response body and there is no result
        ''' to read.
        ''' </summary>
        <System.Web.Services.Protocols.SoapDocumentMethodAttribute("urn:#NewOperation", OneWay:=true, Use:=System.Web.Services.Description.SoapBindingUse.Literal, ParameterStyle:=System.Web.Services.Protocols.SoapParameterStyle.Bare)>  _
        Friend Sub ermsAsyn(<System.Xml.Serialization.XmlElementAttribute("ermsAsyn", [Namespace]:="http://nsess.public.cz/erms/v_01_01")> ByVal ermsAsyn1 As ermsAsyn)
            ' The return value of Invoke is ignored because one-way calls produce no results.
            Me.Invoke("ermsAsyn", New Object() {ermsAsyn1})
        End Sub
        
        Friend Overloads Sub ermsAsynAsync(ByVal ermsAsyn1 As ermsAsyn)
            Me.ermsAsynAsync(ermsAsyn1, Nothing)
        End Sub
        
        ''' <summary>
        ''' Even for a one-way operation, the completion callback still reports Error and Cancelled
        ''' to ermsAsynCompleted handlers.
        ''' </summary>
        Friend Overloads Sub ermsAsynAsync(ByVal ermsAsyn1 As ermsAsyn, ByVal userState As Object)
            If (Me.ermsAsynOperationCompleted Is Nothing) Then
                Me.ermsAsynOperationCompleted = AddressOf Me.OnermsAsynOperationCompleted
            End If
            Me.InvokeAsync("ermsAsyn", New Object() {ermsAsyn1}, Me.ermsAsynOperationCompleted, userState)
        End Sub
        
        Private Sub OnermsAsynOperationCompleted(ByVal arg As Object)
            If (Not (Me.ermsAsynCompletedEvent) Is Nothing) Then
                Dim invokeArgs As System.Web.Services.Protocols.InvokeCompletedEventArgs = CType(arg,System.Web.Services.Protocols.InvokeCompletedEventArgs)
                ' Plain AsyncCompletedEventArgs are used because a one-way call has no Results.
                RaiseEvent ermsAsynCompleted(Me, New System.ComponentModel.AsyncCompletedEventArgs(invokeArgs.Error, invokeArgs.Cancelled, invokeArgs.UserState))
            End If
        End Sub
        
        ''' <summary>
        ''' Forwards to the base implementation, which cancels the pending async call started with
        ''' this same userState object. The Shadows declaration gives it Friend access.
        ''' </summary>
        Friend Shadows Sub CancelAsync(ByVal userState As Object)
            MyBase.CancelAsync(userState)
        End Sub
        
        Private Function IsLocalFileSystemWebService(ByVal url As String) As Boolean
            ' Nothing returns False. The emptiness test uses Is, so it compares against the
            ' String.Empty instance itself.
            If ((url Is Nothing)  _
                        OrElse (url Is String.Empty)) Then
                Return false
            End If
            ' A relative or malformed string makes the Uri constructor throw UriFormatException,
            ' which propagates to the constructor or the Url setter.
            Dim wsUri As System.Uri = New System.Uri(url)
            If ((wsUri.Port >= 1024)  _
                        AndAlso (String.Compare(wsUri.Host, "localHost", System.StringComparison.OrdinalIgnoreCase) = 0)) Then
                Return true
            End If
            Return false
        End Function
    End Class
    
End Namespace
