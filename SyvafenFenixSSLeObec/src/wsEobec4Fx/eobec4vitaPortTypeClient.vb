Option Strict On
Option Explicit On


Namespace wsEobec4Fx
    
    ''' <summary>
    ''' Client proxy for the eobec4vitaPortType service contract, built on WCF's ClientBase, which
    ''' creates, opens and closes the channel. Every operation appears as a pair of members. One is
    ''' an interface implementation that hands a complete request message object to the channel. The
    ''' other is a public method that wraps a bare body object into that message and unwraps the
    ''' reply. DebuggerStepThrough makes the debugger step over these members. After a communication
    ''' fault the instance is Faulted and must be aborted and replaced rather than reused.
    ''' </summary>
    <System.Diagnostics.DebuggerStepThroughAttribute(),  _
     System.CodeDom.Compiler.GeneratedCodeAttribute("System.ServiceModel", "4.0.0.0")>  _
    Public Class eobec4vitaPortTypeClient
        Inherits System.ServiceModel.ClientBase(Of Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType)
        Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType
        
        ''' <summary>
        ''' Takes the client endpoint for this contract from application configuration. Construction
        ''' fails when the configuration has no endpoint for the contract, or more than one, so a
        ''' config edit can break this constructor without any code change.
        ''' </summary>
        Public Sub New()
            MyBase.New
        End Sub
        
        ''' <summary>
        ''' Picks the client endpoint element whose name attribute equals endpointConfigurationName.
        ''' Renaming that element in configuration means changing every caller that passes the old
        ''' name.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String)
            MyBase.New(endpointConfigurationName)
        End Sub
        
        ''' <summary>
        ''' Keeps the binding and behaviors of the named endpoint but replaces its address with
        ''' remoteAddress. Because the string is turned into an EndpointAddress here, a value that
        ''' is not a valid absolute URI raises an exception at construction rather than at the first
        ''' call.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As String)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Same as the string overload, except that a prebuilt EndpointAddress is supplied. It can
        ''' carry identity and address headers besides the URI.
        ''' </summary>
        Public Sub New(ByVal endpointConfigurationName As String, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(endpointConfigurationName, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Reads no configuration at all. Timeouts, message size limits and security come only from
        ''' the binding passed in, so those must be set on it before the first call.
        ''' </summary>
        Public Sub New(ByVal binding As System.ServiceModel.Channels.Binding, ByVal remoteAddress As System.ServiceModel.EndpointAddress)
            MyBase.New(binding, remoteAddress)
        End Sub
        
        ''' <summary>
        ''' Message-level implementation of the contract operation. It passes the whole request
        ''' message to MyBase.Channel and returns the whole reply message. The Advanced
        ''' EditorBrowsable setting hides it from IntelliSense. The channel is created on first
        ''' access and opened by the first call, which blocks until the reply arrives or the
        ''' binding's send timeout expires.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_DejDokumentyKPrevzetiDoExtApp(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejDokumentyKPrevzetiDoExtAppRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejDokumentyKPrevzetiDoExtAppResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.DejDokumentyKPrevzetiDoExtApp
            Return MyBase.Channel.DejDokumentyKPrevzetiDoExtApp(request)
        End Function
        
        ''' <summary>
        ''' Body-level entry point for callers holding the class type. The interface member of the
        ''' same name is implemented by the hidden method above, so calls through the contract
        ''' interface reach the message-level version instead. The argument goes into a fresh
        ''' request object unchecked, so Nothing is handed on to serialization as is.
        ''' </summary>
        Public Function DejDokumentyKPrevzetiDoExtApp(ByVal DejDokumentyKPrevzetiDoExtApp1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejDokumentyKPrevzetiDoExtApp) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejDokumentyKPrevzetiDoExtAppResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejDokumentyKPrevzetiDoExtAppRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejDokumentyKPrevzetiDoExtAppRequest()
            inValue.DejDokumentyKPrevzetiDoExtApp = DejDokumentyKPrevzetiDoExtApp1
            ' Casting Me to the contract interface sends the call through the message-level method
            ' above rather than straight to the channel. Anything added there therefore applies to
            ' both entry points. No exception is caught, so faults and communication errors reach
            ' the caller unchanged.
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejDokumentyKPrevzetiDoExtAppResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).DejDokumentyKPrevzetiDoExtApp(inValue)
            Return retVal.DejDokumentyKPrevzetiDoExtAppResponse
        End Function
        
        ''' <summary>
        ''' Forwards the PrevezmiDokumentDoExtAppRequest message to the channel and returns
        ''' PrevezmiDokumentDoExtAppResponse1 as received, with no change to either object.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_PrevezmiDokumentDoExtApp(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevezmiDokumentDoExtAppRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevezmiDokumentDoExtAppResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.PrevezmiDokumentDoExtApp
            Return MyBase.Channel.PrevezmiDokumentDoExtApp(request)
        End Function
        
        ''' <summary>
        ''' Wraps the body into PrevezmiDokumentDoExtAppRequest, sends it through the interface,
        ''' then returns only the PrevezmiDokumentDoExtAppResponse member of the reply. Any other
        ''' content of the reply message is dropped.
        ''' </summary>
        Public Function PrevezmiDokumentDoExtApp(ByVal PrevezmiDokumentDoExtApp1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevezmiDokumentDoExtApp) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevezmiDokumentDoExtAppResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevezmiDokumentDoExtAppRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevezmiDokumentDoExtAppRequest()
            inValue.PrevezmiDokumentDoExtApp = PrevezmiDokumentDoExtApp1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevezmiDokumentDoExtAppResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).PrevezmiDokumentDoExtApp(inValue)
            Return retVal.PrevezmiDokumentDoExtAppResponse
        End Function
        
        ''' <summary>
        ''' Message-level VratDokumentZExtApp. The request and reply types are the message wrappers,
        ''' not the bodies, so a caller working at this level must build VratDokumentZExtAppRequest
        ''' itself.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_VratDokumentZExtApp(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratDokumentZExtAppRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratDokumentZExtAppResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.VratDokumentZExtApp
            Return MyBase.Channel.VratDokumentZExtApp(request)
        End Function
        
        ''' <summary>
        ''' Sets the single VratDokumentZExtApp member of a new request, calls through the contract
        ''' interface and unwraps VratDokumentZExtAppResponse. A new request object is built on
        ''' every call, so nothing carries over between calls.
        ''' </summary>
        Public Function VratDokumentZExtApp(ByVal VratDokumentZExtApp1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratDokumentZExtApp) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratDokumentZExtAppResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratDokumentZExtAppRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratDokumentZExtAppRequest()
            inValue.VratDokumentZExtApp = VratDokumentZExtApp1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratDokumentZExtAppResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).VratDokumentZExtApp(inValue)
            Return retVal.VratDokumentZExtAppResponse
        End Function
        
        ''' <summary>
        ''' Sends ZmenDrziteleObjektuRequest over the channel. This instance's channel is shared by
        ''' every operation of the proxy, so a fault raised by this call also leaves the other
        ''' operations unusable on the same instance.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_ZmenDrziteleObjektu(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDrziteleObjektuRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDrziteleObjektuResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.ZmenDrziteleObjektu
            Return MyBase.Channel.ZmenDrziteleObjektu(request)
        End Function
        
        ''' <summary>
        ''' Follows the same wrap, call and unwrap sequence. The result is the
        ''' ZmenDrziteleObjektuResponse body taken from the ZmenDrziteleObjektuResponse1 reply
        ''' message.
        ''' </summary>
        Public Function ZmenDrziteleObjektu(ByVal ZmenDrziteleObjektu1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDrziteleObjektu) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDrziteleObjektuResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDrziteleObjektuRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDrziteleObjektuRequest()
            inValue.ZmenDrziteleObjektu = ZmenDrziteleObjektu1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDrziteleObjektuResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).ZmenDrziteleObjektu(inValue)
            Return retVal.ZmenDrziteleObjektuResponse
        End Function
        
        ''' <summary>
        ''' Channel call for ZalozSpisNadDokumentem. It returns the reply message
        ''' ZalozSpisNadDokumentemResponse1 without inspecting it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_ZalozSpisNadDokumentem(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozSpisNadDokumentemRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozSpisNadDokumentemResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.ZalozSpisNadDokumentem
            Return MyBase.Channel.ZalozSpisNadDokumentem(request)
        End Function
        
        ''' <summary>
        ''' The caller's ZalozSpisNadDokumentem body becomes the only member the method sets on the
        ''' request. The method returns the ZalozSpisNadDokumentemResponse member of the reply.
        ''' </summary>
        Public Function ZalozSpisNadDokumentem(ByVal ZalozSpisNadDokumentem1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozSpisNadDokumentem) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozSpisNadDokumentemResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozSpisNadDokumentemRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozSpisNadDokumentemRequest()
            inValue.ZalozSpisNadDokumentem = ZalozSpisNadDokumentem1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozSpisNadDokumentemResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).ZalozSpisNadDokumentem(inValue)
            Return retVal.ZalozSpisNadDokumentemResponse
        End Function
        
        ''' <summary>
        ''' Message-level VlozObjektDoSpisu. Like its siblings, it adds no headers and no error
        ''' handling of its own.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_VlozObjektDoSpisu(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VlozObjektDoSpisuRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VlozObjektDoSpisuResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.VlozObjektDoSpisu
            Return MyBase.Channel.VlozObjektDoSpisu(request)
        End Function
        
        ''' <summary>
        ''' Builds VlozObjektDoSpisuRequest from the given body, routes it through the interface
        ''' implementation and returns VlozObjektDoSpisuResponse unwrapped from
        ''' VlozObjektDoSpisuResponse1.
        ''' </summary>
        Public Function VlozObjektDoSpisu(ByVal VlozObjektDoSpisu1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VlozObjektDoSpisu) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VlozObjektDoSpisuResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VlozObjektDoSpisuRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VlozObjektDoSpisuRequest()
            inValue.VlozObjektDoSpisu = VlozObjektDoSpisu1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VlozObjektDoSpisuResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).VlozObjektDoSpisu(inValue)
            Return retVal.VlozObjektDoSpisuResponse
        End Function
        
        ''' <summary>
        ''' Sends ZalozVlastniDokumentRequest to the channel and returns
        ''' ZalozVlastniDokumentResponse1 as the service produced it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_ZalozVlastniDokument(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVlastniDokumentRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVlastniDokumentResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.ZalozVlastniDokument
            Return MyBase.Channel.ZalozVlastniDokument(request)
        End Function
        
        ''' <summary>
        ''' Body-level ZalozVlastniDokument. It wraps the argument, calls through the contract
        ''' interface and returns the ZalozVlastniDokumentResponse member of the reply.
        ''' </summary>
        Public Function ZalozVlastniDokument(ByVal ZalozVlastniDokument1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVlastniDokument) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVlastniDokumentResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVlastniDokumentRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVlastniDokumentRequest()
            inValue.ZalozVlastniDokument = ZalozVlastniDokument1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVlastniDokumentResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).ZalozVlastniDokument(inValue)
            Return retVal.ZalozVlastniDokumentResponse
        End Function
        
        ''' <summary>
        ''' Channel call for ZalozVypraveni using the ZalozVypraveniRequest and
        ''' ZalozVypraveniResponse1 message types.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_ZalozVypraveni(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVypraveniRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVypraveniResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.ZalozVypraveni
            Return MyBase.Channel.ZalozVypraveni(request)
        End Function
        
        ''' <summary>
        ''' Puts ZalozVypraveni1 into a new ZalozVypraveniRequest and returns the
        ''' ZalozVypraveniResponse member of the reply message.
        ''' </summary>
        Public Function ZalozVypraveni(ByVal ZalozVypraveni1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVypraveni) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVypraveniResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVypraveniRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVypraveniRequest()
            inValue.ZalozVypraveni = ZalozVypraveni1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZalozVypraveniResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).ZalozVypraveni(inValue)
            Return retVal.ZalozVypraveniResponse
        End Function
        
        ''' <summary>
        ''' Message-level PredejVypraveniNaVypravnu. It is reached either directly through the
        ''' contract interface or through the wrapper below.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_PredejVypraveniNaVypravnu(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PredejVypraveniNaVypravnuRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PredejVypraveniNaVypravnuResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.PredejVypraveniNaVypravnu
            Return MyBase.Channel.PredejVypraveniNaVypravnu(request)
        End Function
        
        ''' <summary>
        ''' Wraps PredejVypraveniNaVypravnu1 into PredejVypraveniNaVypravnuRequest, sends it and
        ''' unwraps PredejVypraveniNaVypravnuResponse. The call is synchronous, so the calling
        ''' thread waits for the whole round trip.
        ''' </summary>
        Public Function PredejVypraveniNaVypravnu(ByVal PredejVypraveniNaVypravnu1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PredejVypraveniNaVypravnu) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PredejVypraveniNaVypravnuResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PredejVypraveniNaVypravnuRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PredejVypraveniNaVypravnuRequest()
            inValue.PredejVypraveniNaVypravnu = PredejVypraveniNaVypravnu1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PredejVypraveniNaVypravnuResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).PredejVypraveniNaVypravnu(inValue)
            Return retVal.PredejVypraveniNaVypravnuResponse
        End Function
        
        ''' <summary>
        ''' Forwards ZmenSpisZnakRequest to the channel and returns ZmenSpisZnakResponse1 unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_ZmenSpisZnak(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisZnakRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisZnakResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.ZmenSpisZnak
            Return MyBase.Channel.ZmenSpisZnak(request)
        End Function
        
        ''' <summary>
        ''' Body-level ZmenSpisZnak. It sets the request's ZmenSpisZnak member and returns the
        ''' reply's ZmenSpisZnakResponse member.
        ''' </summary>
        Public Function ZmenSpisZnak(ByVal ZmenSpisZnak1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisZnak) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisZnakResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisZnakRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisZnakRequest()
            inValue.ZmenSpisZnak = ZmenSpisZnak1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisZnakResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).ZmenSpisZnak(inValue)
            Return retVal.ZmenSpisZnakResponse
        End Function
        
        ''' <summary>
        ''' Channel call for StornoDokumentu. A timeout or transport error here faults this proxy
        ''' instance just as it would for any other operation.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_StornoDokumentu(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.StornoDokumentuRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.StornoDokumentuResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.StornoDokumentu
            Return MyBase.Channel.StornoDokumentu(request)
        End Function
        
        ''' <summary>
        ''' Wraps StornoDokumentu1, calls through the contract interface and returns the
        ''' StornoDokumentuResponse body from the StornoDokumentuResponse1 message.
        ''' </summary>
        Public Function StornoDokumentu(ByVal StornoDokumentu1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.StornoDokumentu) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.StornoDokumentuResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.StornoDokumentuRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.StornoDokumentuRequest()
            inValue.StornoDokumentu = StornoDokumentu1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.StornoDokumentuResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).StornoDokumentu(inValue)
            Return retVal.StornoDokumentuResponse
        End Function
        
        ''' <summary>
        ''' Message-level DejCiselnik, passing DejCiselnikRequest to the channel and returning
        ''' DejCiselnikResponse1.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_DejCiselnik(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejCiselnikRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejCiselnikResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.DejCiselnik
            Return MyBase.Channel.DejCiselnik(request)
        End Function
        
        ''' <summary>
        ''' Builds DejCiselnikRequest around the caller's body. Nothing is cached, so each call
        ''' makes a fresh round trip to the service.
        ''' </summary>
        Public Function DejCiselnik(ByVal DejCiselnik1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejCiselnik) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejCiselnikResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejCiselnikRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejCiselnikRequest()
            inValue.DejCiselnik = DejCiselnik1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejCiselnikResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).DejCiselnik(inValue)
            Return retVal.DejCiselnikResponse
        End Function
        
        ''' <summary>
        ''' Channel call for DejElektronickeObrazy. Reply size is bounded by the binding's message
        ''' size limits, so a reply larger than those limits fails on receipt.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_DejElektronickeObrazy(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejElektronickeObrazyRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejElektronickeObrazyResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.DejElektronickeObrazy
            Return MyBase.Channel.DejElektronickeObrazy(request)
        End Function
        
        ''' <summary>
        ''' Wraps DejElektronickeObrazy1 and returns the DejElektronickeObrazyResponse member of the
        ''' reply message.
        ''' </summary>
        Public Function DejElektronickeObrazy(ByVal DejElektronickeObrazy1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejElektronickeObrazy) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejElektronickeObrazyResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejElektronickeObrazyRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejElektronickeObrazyRequest()
            inValue.DejElektronickeObrazy = DejElektronickeObrazy1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejElektronickeObrazyResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).DejElektronickeObrazy(inValue)
            Return retVal.DejElektronickeObrazyResponse
        End Function
        
        ''' <summary>
        ''' Message-level DejSoubor. The reply is read in full under the binding's receive limits
        ''' before this method returns it.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_DejSoubor(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejSouborRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejSouborResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.DejSoubor
            Return MyBase.Channel.DejSoubor(request)
        End Function
        
        ''' <summary>
        ''' Sets DejSoubor on a new DejSouborRequest, calls through the interface and unwraps
        ''' DejSouborResponse from DejSouborResponse1.
        ''' </summary>
        Public Function DejSoubor(ByVal DejSoubor1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejSoubor) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejSouborResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejSouborRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejSouborRequest()
            inValue.DejSoubor = DejSoubor1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejSouborResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).DejSoubor(inValue)
            Return retVal.DejSouborResponse
        End Function
        
        ''' <summary>
        ''' Channel call for UlozSoubor. The outgoing message is bounded by the binding and service
        ''' limits, and an oversized request fails as a communication exception.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_UlozSoubor(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.UlozSouborRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.UlozSouborResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.UlozSoubor
            Return MyBase.Channel.UlozSoubor(request)
        End Function
        
        ''' <summary>
        ''' Body-level UlozSoubor. It wraps the body, sends it and returns the UlozSouborResponse
        ''' member of the reply.
        ''' </summary>
        Public Function UlozSoubor(ByVal UlozSoubor1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.UlozSoubor) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.UlozSouborResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.UlozSouborRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.UlozSouborRequest()
            inValue.UlozSoubor = UlozSoubor1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.UlozSouborResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).UlozSoubor(inValue)
            Return retVal.UlozSouborResponse
        End Function
        
        ''' <summary>
        ''' Forwards NactiDoruceniDSRequest to the channel and returns NactiDoruceniDSResponse1
        ''' unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_NactiDoruceniDS(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniDSRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniDSResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.NactiDoruceniDS
            Return MyBase.Channel.NactiDoruceniDS(request)
        End Function
        
        ''' <summary>
        ''' Wraps NactiDoruceniDS1 and returns the NactiDoruceniDSResponse body. This operation is
        ''' separate from NactiDoruceni below and uses its own message types.
        ''' </summary>
        Public Function NactiDoruceniDS(ByVal NactiDoruceniDS1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniDS) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniDSResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniDSRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniDSRequest()
            inValue.NactiDoruceniDS = NactiDoruceniDS1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniDSResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).NactiDoruceniDS(inValue)
            Return retVal.NactiDoruceniDSResponse
        End Function
        
        ''' <summary>
        ''' Message-level NactiDoruceni, using NactiDoruceniRequest and NactiDoruceniResponse1.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_NactiDoruceni(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.NactiDoruceni
            Return MyBase.Channel.NactiDoruceni(request)
        End Function
        
        ''' <summary>
        ''' Sets NactiDoruceni on a new request, calls through the contract interface and returns
        ''' the NactiDoruceniResponse member.
        ''' </summary>
        Public Function NactiDoruceni(ByVal NactiDoruceni1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceni) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniRequest()
            inValue.NactiDoruceni = NactiDoruceni1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).NactiDoruceni(inValue)
            Return retVal.NactiDoruceniResponse
        End Function
        
        ''' <summary>
        ''' Channel call for NactiDoruceniPosta, returning the NactiDoruceniPostaResponse1 reply
        ''' message as received.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_NactiDoruceniPosta(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniPostaRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniPostaResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.NactiDoruceniPosta
            Return MyBase.Channel.NactiDoruceniPosta(request)
        End Function
        
        ''' <summary>
        ''' Builds NactiDoruceniPostaRequest from the body and unwraps NactiDoruceniPostaResponse
        ''' from the reply.
        ''' </summary>
        Public Function NactiDoruceniPosta(ByVal NactiDoruceniPosta1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniPosta) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniPostaResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniPostaRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniPostaRequest()
            inValue.NactiDoruceniPosta = NactiDoruceniPosta1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.NactiDoruceniPostaResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).NactiDoruceniPosta(inValue)
            Return retVal.NactiDoruceniPostaResponse
        End Function
        
        ''' <summary>
        ''' Message-level HistorickySpis, passing the request straight to MyBase.Channel.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_HistorickySpis(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.HistorickySpisRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.HistorickySpisResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.HistorickySpis
            Return MyBase.Channel.HistorickySpis(request)
        End Function
        
        ''' <summary>
        ''' Wraps HistorickySpis1, sends it through the interface implementation and returns the
        ''' HistorickySpisResponse member.
        ''' </summary>
        Public Function HistorickySpis(ByVal HistorickySpis1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.HistorickySpis) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.HistorickySpisResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.HistorickySpisRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.HistorickySpisRequest()
            inValue.HistorickySpis = HistorickySpis1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.HistorickySpisResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).HistorickySpis(inValue)
            Return retVal.HistorickySpisResponse
        End Function
        
        ''' <summary>
        ''' Forwards ZmenSpisNazevRequest to the channel and returns ZmenSpisNazevResponse1.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_ZmenSpisNazev(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisNazevRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisNazevResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.ZmenSpisNazev
            Return MyBase.Channel.ZmenSpisNazev(request)
        End Function
        
        ''' <summary>
        ''' Body-level ZmenSpisNazev. It sets the request's single member and returns the reply's
        ''' ZmenSpisNazevResponse member.
        ''' </summary>
        Public Function ZmenSpisNazev(ByVal ZmenSpisNazev1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisNazev) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisNazevResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisNazevRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisNazevRequest()
            inValue.ZmenSpisNazev = ZmenSpisNazev1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenSpisNazevResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).ZmenSpisNazev(inValue)
            Return retVal.ZmenSpisNazevResponse
        End Function
        
        ''' <summary>
        ''' Channel call for VyridSpis, using the VyridSpisRequest and VyridSpisResponse1 message
        ''' types.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_VyridSpis(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridSpisRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridSpisResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.VyridSpis
            Return MyBase.Channel.VyridSpis(request)
        End Function
        
        ''' <summary>
        ''' Wraps VyridSpis1 into VyridSpisRequest and returns the VyridSpisResponse body taken from
        ''' the reply.
        ''' </summary>
        Public Function VyridSpis(ByVal VyridSpis1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridSpis) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridSpisResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridSpisRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridSpisRequest()
            inValue.VyridSpis = VyridSpis1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridSpisResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).VyridSpis(inValue)
            Return retVal.VyridSpisResponse
        End Function
        
        ''' <summary>
        ''' Message-level PrevzitSpis. It forwards to the channel without checking the request.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_PrevzitSpis(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevzitSpisRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevzitSpisResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.PrevzitSpis
            Return MyBase.Channel.PrevzitSpis(request)
        End Function
        
        ''' <summary>
        ''' Builds PrevzitSpisRequest, calls through the contract interface and unwraps
        ''' PrevzitSpisResponse.
        ''' </summary>
        Public Function PrevzitSpis(ByVal PrevzitSpis1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevzitSpis) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevzitSpisResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevzitSpisRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevzitSpisRequest()
            inValue.PrevzitSpis = PrevzitSpis1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.PrevzitSpisResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).PrevzitSpis(inValue)
            Return retVal.PrevzitSpisResponse
        End Function
        
        ''' <summary>
        ''' Channel call for DejObsahSpisu, returning DejObsahSpisuResponse1 unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_DejObsahSpisu(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejObsahSpisuRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejObsahSpisuResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.DejObsahSpisu
            Return MyBase.Channel.DejObsahSpisu(request)
        End Function
        
        ''' <summary>
        ''' Sets DejObsahSpisu on a new request and returns the DejObsahSpisuResponse member of the
        ''' reply.
        ''' </summary>
        Public Function DejObsahSpisu(ByVal DejObsahSpisu1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejObsahSpisu) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejObsahSpisuResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejObsahSpisuRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejObsahSpisuRequest()
            inValue.DejObsahSpisu = DejObsahSpisu1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.DejObsahSpisuResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).DejObsahSpisu(inValue)
            Return retVal.DejObsahSpisuResponse
        End Function
        
        ''' <summary>
        ''' Message-level TestConnection. As the first call on a new instance it also opens the
        ''' channel, so connection and configuration errors show up here.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_TestConnection(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.TestConnectionRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.TestConnectionResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.TestConnection
            Return MyBase.Channel.TestConnection(request)
        End Function
        
        ''' <summary>
        ''' Wraps TestConnection1 and returns the TestConnectionResponse body. A failed connection
        ''' shows as a thrown exception, not as a value in the result.
        ''' </summary>
        Public Function TestConnection(ByVal TestConnection1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.TestConnection) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.TestConnectionResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.TestConnectionRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.TestConnectionRequest()
            inValue.TestConnection = TestConnection1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.TestConnectionResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).TestConnection(inValue)
            Return retVal.TestConnectionResponse
        End Function
        
        ''' <summary>
        ''' Message-level ZmenDokumentNazev. Its reply message type is ZmenDokumentNazevResponse,
        ''' without the numeric suffix that most other operations' reply types carry.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_ZmenDokumentNazev(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDokumentNazevRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDokumentNazevResponse Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.ZmenDokumentNazev
            Return MyBase.Channel.ZmenDokumentNazev(request)
        End Function
        
        ''' <summary>
        ''' Body-level ZmenDokumentNazev. The value returned is the ZmenDokumentResponse member of
        ''' the ZmenDokumentNazevResponse message, and its type is ZmenDokumentResponse, so the
        ''' return type's name differs from the operation's name.
        ''' </summary>
        Public Function ZmenDokumentNazev(ByVal ZmenDokumentNazev1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDokumentNazev) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDokumentResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDokumentNazevRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDokumentNazevRequest()
            inValue.ZmenDokumentNazev = ZmenDokumentNazev1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.ZmenDokumentNazevResponse = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).ZmenDokumentNazev(inValue)
            Return retVal.ZmenDokumentResponse
        End Function
        
        ''' <summary>
        ''' Message-level VratSpisZExterniApp. Its reply type is VratSpisZExterniAppResponse, again
        ''' without a numeric suffix.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_VratSpisZExterniApp(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratSpisZExterniAppRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratSpisZExterniAppResponse Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.VratSpisZExterniApp
            Return MyBase.Channel.VratSpisZExterniApp(request)
        End Function
        
        ''' <summary>
        ''' The public name is VratSpisZExterniApp, but the body type and the request member are
        ''' both named VratSpisZExtApp. The parameter's name matches its type name, so inside this
        ''' method the name refers to the argument.
        ''' </summary>
        Public Function VratSpisZExterniApp(ByVal VratSpisZExtApp As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratSpisZExtApp) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratSpisZExtAppResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratSpisZExterniAppRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratSpisZExterniAppRequest()
            inValue.VratSpisZExtApp = VratSpisZExtApp
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VratSpisZExterniAppResponse = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).VratSpisZExterniApp(inValue)
            ' Returns the VratSpisZExtAppResponse member of the reply message
            ' VratSpisZExterniAppResponse.
            Return retVal.VratSpisZExtAppResponse
        End Function
        
        ''' <summary>
        ''' Channel call for VyridDokument, forwarding VyridDokumentRequest and returning
        ''' VyridDokumentResponse1 unchanged.
        ''' </summary>
        <System.ComponentModel.EditorBrowsableAttribute(System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Function wsEobec4Fx_eobec4vitaPortType_VyridDokument(ByVal request As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridDokumentRequest) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridDokumentResponse1 Implements Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType.VyridDokument
            Return MyBase.Channel.VyridDokument(request)
        End Function
        
        ''' <summary>
        ''' Wraps VyridDokument1, calls through the contract interface and returns the
        ''' VyridDokumentResponse body. Like every wrapper here, it leaves fault handling and the
        ''' lifetime of the proxy to the caller.
        ''' </summary>
        Public Function VyridDokument(ByVal VyridDokument1 As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridDokument) As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridDokumentResponse
            Dim inValue As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridDokumentRequest = New Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridDokumentRequest()
            inValue.VyridDokument = VyridDokument1
            Dim retVal As Syvafen.Fenix.SSL.eObec.wsEobec4Fx.VyridDokumentResponse1 = CType(Me,Syvafen.Fenix.SSL.eObec.wsEobec4Fx.eobec4vitaPortType).VyridDokument(inValue)
            Return retVal.VyridDokumentResponse
        End Function
    End Class
    
End Namespace
